' Turns tab-separated text into a grid of strings and answers lookups on it by row, column and
' optional page key. The text comes from a file, or from a string. The first row holds the column
' keys, the first column holds the row keys, and bracketed labels in that first column can split
' the rows into pages. Load and ReadData fill the grid and the page list and check that the keys
' ascend. The key properties check and store the lookup keys, and Value runs the column, row and
' page matchers and blends the cells they select. Data must be loaded before keys are set, because
' each setter checks its key against the key type that Load detects. Text comparison mode makes
' string = and <> ignore case.
Option Compare Text

#Region "Imports"

Imports Brinebex.Ixvofen.SelProg.LookupTable(Of Double)

#End Region

Namespace Brinebex.Ixvofen.SelProg
#Region "LookupTable(Of TValue)"
''' <summary>
''' The grid, keys and methods all live on the instance between calls, so each Lookup overwrites the
''' keys and methods left by the previous one.
''' </summary>
<Obsolete("This class is unsafe in non-default cultures.  Use Brinebex.Ixvofen.LookupTables.LookupTable instead.")>
Public Class LookupTable(Of TValue)
#Region "Enumerations"
    ''' <summary>
    ''' Load sets each axis's type from the first key on that axis, and CompareValues uses it to
    ''' choose numeric or text ordering.
    ''' </summary>
    Protected Enum KeyType
        Numeric
        [String]
    End Enum
#End Region
#Region "Fields"
    ''' <summary>
    ''' Until Load runs, every axis is typed String, so a numeric key set before loading is rejected
    ''' by its setter.
    ''' </summary>
    Private _RowKey As String
    Private _RowKeyType As KeyType = KeyType.String
    Private _RowMethod As LookupMethod = LookupMethod.Match
    Private _ColumnKey As String
    Private _ColumnKeyType As KeyType = KeyType.String
    Private _ColumnMethod As LookupMethod = LookupMethod.Match
    Private _PageKey As String
    Private _PageKeyType As KeyType = KeyType.String
    Private _PageMethod As LookupMethod = LookupMethod.Match
    ''' <summary>
    ''' Holds the full raw text last read, returned by GetDataTable.
    ''' </summary>
    Private _Table As String
    Private _DataFile As String
    ''' <summary>
    ''' Holds inline table text, which ReadData uses only when no file exists at _DataFile.
    ''' </summary>
    Private _Data As String
    ''' <summary>
    ''' ReadData switches this to String if any body cell is non-numeric, and Value then returns a
    ''' raw cell instead of interpolating.
    ''' </summary>
    Private _DataValueType As KeyType = KeyType.Numeric
    ''' <summary>
    ''' Indexed as (column, row): column 0 holds the row keys and row 0 holds the column keys, so
    ''' data cells start at (1, 1). Putting rows last lets ReDim Preserve resize them, since it can
    ''' only change the last dimension.
    ''' </summary>
    Private _strArrGrid(,) As String
    ''' <summary>
    ''' Holds one entry per bracketed label row in column 0, in file order, each recording its grid
    ''' row so Value can offset into that page's block.
    ''' </summary>
    Private _Pages As New List(Of PageData)
    ''' <summary>
    ''' The three next-key fields are written as side effects of the match scans, not by Load.
    ''' </summary>
    Private _ColumnNextKey As Object
    Private _RowNextKey As Object
    Private _PageNextKey As Object
#End Region
#Region "Properties"
    Public Property RowKey() As String
        Get
            Return _RowKey
        End Get
        Set(ByVal Value As String)
            If Value <> _RowKey Then
                ' A numeric axis accepts only values that IsNumeric accepts, and a string axis
                ' rejects them, so "10" throws for a text-keyed table. Nothing counts as
                ' non-numeric. An unchanged value skips the check.
                If (_RowKeyType = KeyType.Numeric And IsNumeric(Value)) _
            Or (_RowKeyType = KeyType.String And Not IsNumeric(Value)) Then
                    _RowKey = Value
                Else
                    Throw New Exception("The row key provided does not match the data type for the rows in the data file")
                End If
            End If
        End Set
    End Property
    Public Property ColumnKey() As String
        Get
            Return _ColumnKey
        End Get
        Set(ByVal Value As String)
            If Value <> _ColumnKey Then
                If (_ColumnKeyType = KeyType.Numeric And IsNumeric(Value)) _
                Or (_ColumnKeyType = KeyType.String And Not IsNumeric(Value)) Then
                    _ColumnKey = Value
                Else
                    Throw New Exception("The column key provided does not match the data type for the columns in the data file")
                End If
            End If
        End Set
    End Property
    Public Property PageKey() As String
        Get
            Return _PageKey
        End Get
        Set(ByVal Value As String)
            ' When the table has no pages, the value is ignored entirely, which lets the two-key
            ' Lookup pass Nothing without an error.
            If _Pages.Count > 0 AndAlso Value <> _PageKey Then
                If (_PageKeyType = KeyType.Numeric And IsNumeric(Value)) _
                Or (_PageKeyType = KeyType.String And Not IsNumeric(Value)) Then
                    _PageKey = Value
                Else
                    Throw New Exception("The page key provided does not match the data type for the pages in the data file")
                End If
            End If
        End Set
    End Property
    Public Property ColumnMethod() As LookupMethod
        Get
            Return _ColumnMethod
        End Get
        Set(ByVal Value As LookupMethod)
            _ColumnMethod = Value
        End Set
    End Property
    Public Property RowMethod() As LookupMethod
        Get
            Return _RowMethod
        End Get
        Set(ByVal Value As LookupMethod)
            _RowMethod = Value
        End Set
    End Property
    Public Property PageMethod() As LookupMethod
        Get
            Return _PageMethod
        End Get
        Set(ByVal Value As LookupMethod)
            _PageMethod = Value
        End Set
    End Property
    Public ReadOnly Property ColumnMinKey() As Object
        Get
            ' Load has checked that the column keys ascend, so column 1 holds the smallest key and
            ' the last column the largest.
            Return CObj(Convert.ChangeType(_strArrGrid(1, 0), TypeCode.Object))
        End Get
    End Property
    Public ReadOnly Property ColumnMaxKey() As Object
        Get
            Return CObj(Convert.ChangeType(_strArrGrid(UBound(_strArrGrid, 1), 0), TypeCode.Object))
        End Get
    End Property
    Public ReadOnly Property RowMinKey() As Object
        Get
            ' Line feeds are stripped from row labels before the value is returned.
            Return CObj(Convert.ChangeType(Replace(_strArrGrid(0, 1), vbLf, ""),
            TypeCode.Object))
        End Get
    End Property
    Public ReadOnly Property RowMaxKey() As Object
        Get
            Return CObj(Convert.ChangeType(Replace(_strArrGrid(0, UBound(_strArrGrid, 2)), vbLf, ""),
            TypeCode.Object))
        End Get
    End Property
    Public ReadOnly Property PageMinKey() As Object
        Get
            ' With no pages, the index throws and 0 is returned in place of a key.
            Try
                Return CObj(Convert.ChangeType(_Pages(0).Value, TypeCode.Object))
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property
    Public ReadOnly Property PageMaxKey() As Object
        Get
            Try
                Return CObj(Convert.ChangeType(_Pages(_Pages.Count - 1).Value, TypeCode.Object))
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property
    Public ReadOnly Property ColumnCount() As Integer
        Get
            ' UBound of the column dimension equals the number of data columns, because column 0
            ' holds row keys: a header line with four fields gives 3.
            Return UBound(_strArrGrid, 1)
        End Get
    End Property
    Public ReadOnly Property RowCount() As Integer
        Get
            ' Counts every row after row 0, including the page label rows when pages exist.
            Return UBound(_strArrGrid, 2)
        End Get
    End Property
    Public ReadOnly Property PageCount() As Integer
        Get
            Return _Pages.Count
        End Get
    End Property
    ''' <summary>
    ''' Gives the key after the last grid key found not above the lookup key, or Nothing if that key
    ''' was the last one on its axis.
    ''' </summary>
    Public Property ColumnNextKey() As Object
        Get
            Return _ColumnNextKey
        End Get
        Set(ByVal Value As Object)
            _ColumnNextKey = Value
        End Set
    End Property
    Public Property RowNextKey() As Object
        Get
            Return _RowNextKey
        End Get
        Set(ByVal Value As Object)
            _RowNextKey = Value
        End Set
    End Property
    Public Property PageNextKey() As Object
        Get
            Return _PageNextKey
        End Get
        Set(ByVal Value As Object)
            _PageNextKey = Value
        End Set
    End Property
    Public ReadOnly Property Value() As TValue
        Get
            ' Matching starts if either key is set; the matcher for the other axis then throws if
            ' that key cannot be matched.
            If _ColumnKey IsNot Nothing Or _RowKey IsNot Nothing Then
                Dim ColumnMatch As LookupResult = GetColumnMatch()
                Dim RowMatch As LookupResult = GetRowMatch()

                Dim YY As Double
                Dim XX1 As Double
                Dim XX2 As Double
                Dim dVal As Double

                If _Pages.Count = 0 Then
                    ' Text-valued tables return the selected cell unchanged, with no
                    ' interpolation.
                    If _DataValueType = KeyType.String Then
                        Return CObj(Convert.ChangeType(_strArrGrid(ColumnMatch.High,
                         RowMatch.Low), TypeCode.Object))


                    ElseIf IsNumeric(_ColumnKey) And IsNumeric(_RowKey) Then
                        ' Bilinear blend: with cells 10 and 20 in the lower row, 30 and 40 in the
                        ' higher row, and both factors 0.5, XX1 is 15, XX2 is 35 and the result is
                        ' 25. Under Match, Low equals High and the factor is 1, so the exact cell
                        ' is returned.
                        XX1 = Interpolate(_strArrGrid(ColumnMatch.Low, RowMatch.Low), _
                                          _strArrGrid(ColumnMatch.High, RowMatch.Low), _
                                          ColumnMatch.Factor)
                        XX2 = Interpolate(_strArrGrid(ColumnMatch.Low, RowMatch.High), _
                                          _strArrGrid(ColumnMatch.High, RowMatch.High), _
                                          ColumnMatch.Factor)
                        YY = Interpolate(XX1, XX2, RowMatch.Factor)
                        dVal = YY
                    ElseIf IsNumeric(_ColumnKey) And Not IsNumeric(_RowKey) Then
                        ' With only the column key numeric, the cell at both lower indices is
                        ' blended with the cell at both higher indices, using the column factor.
                        YY = Interpolate(_strArrGrid(ColumnMatch.Low, RowMatch.Low), _
                                          _strArrGrid(ColumnMatch.High, RowMatch.High), _
                                          ColumnMatch.Factor)
                        dVal = YY
                    ElseIf Not IsNumeric(_ColumnKey) And IsNumeric(_RowKey) Then
                        ' The same two corner cells are used here, weighted by the row factor
                        ' instead.
                        YY = Interpolate(_strArrGrid(ColumnMatch.Low, RowMatch.Low), _
                                          _strArrGrid(ColumnMatch.High, RowMatch.High), _
                                          RowMatch.Factor)
                        dVal = YY
                    Else
                        ' When both keys are text, the cell at the high column and low row is
                        ' returned unchanged.
                        Return CObj(Convert.ChangeType(_strArrGrid(ColumnMatch.High,
                         RowMatch.Low), TypeCode.Object))
                    End If

                Else
                    ' The page branch always interpolates numerically, whatever the data value
                    ' type.
                    Dim PageMatch As LookupResult = GetPageMatch()

                    If _Pages.Count > 0 Then

                        ' Row indices are found among the row keys and then shifted by the page's
                        ' label row. This means every page block must list its rows in the same
                        ' order as the block the row matcher found them in.
                        XX1 = Interpolate(_strArrGrid(ColumnMatch.Low, _
                                                      RowMatch.Low + _Pages(PageMatch.Low).Row), _
                                         _strArrGrid(ColumnMatch.High, _
                                                     RowMatch.Low + _Pages(PageMatch.Low).Row), _
                                          ColumnMatch.Factor)
                        XX2 = Interpolate(_strArrGrid(ColumnMatch.Low, _
                                                      RowMatch.High + _Pages(PageMatch.Low).Row), _
                                          _strArrGrid(ColumnMatch.High, _
                                                      RowMatch.High + _Pages(PageMatch.Low).Row), _
                                          ColumnMatch.Factor)
                        YY = Interpolate(XX1, XX2, RowMatch.Factor)
                        dVal = YY

                        ' When two pages bracket the key, the same bilinear blend runs in the
                        ' higher page and the two results are mixed by the page factor: 100 and
                        ' 200 with factor 0.3 give 130.
                        If PageMatch.Low <> PageMatch.High Then
                            XX1 = Interpolate(_strArrGrid(ColumnMatch.Low, _
                                                          RowMatch.Low + _Pages(PageMatch.High).Row), _
                                              _strArrGrid(ColumnMatch.High, _
                                                          RowMatch.Low + _Pages(PageMatch.High).Row), _
                                              ColumnMatch.Factor)
                            XX2 = Interpolate(_strArrGrid(ColumnMatch.Low, _
                                                          RowMatch.High + _Pages(PageMatch.High).Row), _
                                              _strArrGrid(ColumnMatch.High, _
                                                          RowMatch.High + _Pages(PageMatch.High).Row), _
                                              ColumnMatch.Factor)
                            YY = Interpolate(XX1, XX2, RowMatch.Factor)
                            dVal = Interpolate(dVal, YY, PageMatch.Factor)
                        End If
                    End If
                End If

                ' The double is boxed here and converted to TValue on return.
                Return CObj(Convert.ChangeType(dVal, TypeCode.Object))
            Else
                Throw New Exception("A column and row key must be provided")
            End If
        End Get
    End Property
    Public Property Datafile() As String
        Get
            Return _DataFile
        End Get
        Set(ByVal Value As String)
            ' Setting a path reads and validates the file at once. The Data and Array setters only
            ' store their value and need an explicit Load.
            _DataFile = Value
            If Not _DataFile Is Nothing Then Load(_DataFile)
        End Set
    End Property
    Public Property Data() As String
        Get
            Return _Data
        End Get
        Set(ByVal Value As String)
            _Data = Value
        End Set
    End Property
    Public Property Array() As Object
        Get
            Return _strArrGrid
        End Get
        Set(ByVal value As Object)
            ' Lets a caller supply a grid directly; Load then validates it without reading any
            ' text.
            _strArrGrid = value
        End Set
    End Property
    Public ReadOnly Property GetDataTable() As String
        Get
            Return _Table
        End Get
    End Property

#End Region
#Region "Public Methods"
    ''' <summary>
    ''' Reads the text if a source is given, rebuilds the page list, detects each axis's key type
    ''' and checks that every axis ascends strictly. It throws at the first key out of order.
    ''' </summary>
    Public Sub Load(Optional ByVal DataFile As String = Nothing)
        ' Any one of a file path, inline text or a ready grid is enough to proceed; with none of
        ' them, it throws.
        If _DataFile IsNot Nothing Or _Data _
                            IsNot Nothing Or _strArrGrid IsNot Nothing Then
            If DataFile IsNot Nothing Then
                _DataFile = DataFile
                ReadData()
            End If
            ' ReadData prefers an existing file at _DataFile over _Data, so inline text is parsed
            ' only when that file is absent.
            If _Data IsNot Nothing Then
                ReadData()
            End If

            Dim PageData As PageData
            Dim i, k, j, c As Integer
            Dim strTemp As String = String.Empty
            ' The page list is rebuilt on every load, so pages from an earlier table do not
            ' linger.
            _Pages.Clear()

            If Not _strArrGrid(0, 0) Is Nothing Then
                ' Pages are detected only when the very first cell is a bracketed label. Labels
                ' further down column 0 are then collected with their brackets removed: "[2.5]"
                ' gives page value "2.5" at its row.
                If _strArrGrid(0, 0).Length > 0 And _strArrGrid(0, 0).Contains("[") Then
                    c = 0
                    For j = 0 To UBound(_strArrGrid, 2) - 1
                        strTemp = _strArrGrid(0, j)
                        If strTemp.Contains("[") Then
                            PageData = New PageData
                            strTemp = Replace(strTemp, "[", String.Empty)
                            strTemp = Replace(strTemp, "]", String.Empty)
                            PageData.Index = c
                            PageData.Row = j
                            PageData.Value = strTemp
                            _Pages.Add(PageData)
                            c = c + 1
                        End If
                    Next

                    ' The page key type follows the first label only.
                    If IsNumeric(_Pages(0).Value) Then
                        _PageKeyType = KeyType.Numeric
                    Else
                        _PageKeyType = KeyType.String
                    End If

                    ' Each page key must be strictly greater than the one before, so duplicate
                    ' keys throw as well.
                    For j = 1 To _Pages.Count - 1
                        If CompareValues(_Pages(j).Value, _Pages(j - 1).Value, _PageKeyType) _
                        <> 1 Then
                            Throw New Exception("Page keys are not in ascending sequence at page " & j)
                        End If
                    Next
                End If
            End If

            ' The column key type follows the first column key. The check then compares each later
            ' key with its left neighbour, so keys must strictly ascend.
            If IsNumeric(_strArrGrid(1, 0)) Then
                _ColumnKeyType = KeyType.Numeric
            Else
                _ColumnKeyType = KeyType.String
            End If
            For k = 2 To UBound(_strArrGrid, 1)
                If CompareValues(_strArrGrid(k, 0), _strArrGrid(k - 1, 0), _ColumnKeyType) <> 1 Then
                    Throw New Exception("Column keys are not in ascending sequence at column " & k)
                End If
            Next

            If IsNumeric(_strArrGrid(0, 1)) Then
                _RowKeyType = KeyType.Numeric
            Else
                _RowKeyType = KeyType.String
            End If

            ' Row keys must likewise strictly ascend down column 0. When a label row is met, the
            ' index is moved forward by two before comparing.
            For i = 2 To UBound(_strArrGrid, 2)
                If _strArrGrid(0, i).Contains("[") Then
                    i = i + 2
                End If

                If CompareValues(_strArrGrid(0, i), _strArrGrid(0, i - 1), _RowKeyType) <> 1 Then
                    Throw New Exception("Row keys are not in ascending sequence at row " & i)
                End If
            Next

        Else
            Throw New Exception("A data file has not been provided")
        End If
    End Sub
    Public Function Lookup(ByVal rowKey As Object, ByVal columnKey As Object) As Object
        ' Passes no page key; with a page-less table, the PageKey setter ignores it.
        Return Lookup(Nothing, rowKey, columnKey)
    End Function
    Public Function Lookup(ByVal pageKey As Object, ByVal rowkey As Object, ByVal columnKey As Object) As Object
        ' Every axis uses Match, so each key must equal a grid key exactly, or the matcher throws.
        Return Lookup(pageKey, LookupMethod.Match, rowkey, LookupMethod.Match, columnKey, LookupMethod.Match)
    End Function
    Public Function Lookup(ByVal pageKey As Object, ByVal pageMethod As LookupMethod,
                           ByVal rowkey As Object, ByVal rowMethod As LookupMethod,
                           ByVal columnKey As Object, ByVal columnMethod As LookupMethod) As Object
        ' Keys are stored through the checking setters, so a badly typed key throws before any
        ' matching starts.
        Me.PageKey = pageKey
        Me.PageMethod = pageMethod
        Me.RowKey = rowkey
        Me.RowMethod = rowMethod
        Me.ColumnKey = columnKey
        Me.ColumnMethod = columnMethod
        Return Value
    End Function
    ''' <summary>
    ''' Low and High index one axis, either grid positions or _Pages entries. Factor is the weight
    ''' that Interpolate gives to High. An exact hit gives Low = High and Factor 1.
    ''' </summary>
    Public Structure LookupResult
        Public Low As Integer
        Public High As Integer
        Public Factor As Double
    End Structure
    ''' <summary>
    ''' The numeric branch converts both values with CDbl and returns -1, 0 or 1: "2" against "10"
    ''' gives -1, where text ordering would put "10" first. The text branch trims both values and
    ''' ignores case. Callers test the result against 1.
    ''' </summary>
    Protected Function CompareValues(ByVal Value1 As String, ByVal Value2 As String, ByVal KeyType As KeyType) As Object
        If KeyType = KeyType.Numeric Then
            Dim dVal1 As Double = CDbl(Value1)
            Dim dVal2 As Double = CDbl(Value2)
            If dVal1 < dVal2 Then
                Return -1
            ElseIf dVal1 = dVal2 Then
                Return 0
            Else
                Return 1
            End If
        Else
            Return String.Compare(Trim(Value1), Trim(Value2), True)
        End If
    End Function
    Protected Function GetColumnMatch() As LookupResult
        Dim i As Integer
        Dim Match As New LookupResult
        ' -1 marks that nothing matched, which the check after the scan turns into an exception.
        Match.Low = -1
        Match.High = -1

        ' Numeric keys below the first or above the last column key throw before the scan; text
        ' keys skip this range check.
        If _ColumnKeyType = KeyType.Numeric Then
            i = CompareValues(_strArrGrid(1, 0), _ColumnKey, _ColumnKeyType)
            If i = 1 Then
                Throw New Exception("The column key is too low: " & _ColumnKey)
            End If
            i = CompareValues(_ColumnKey, _strArrGrid(UBound(_strArrGrid, 1), 0), _ColumnKeyType)
            If i = 1 Then
                Throw New Exception("The column key is too high: " & _ColumnKey)
            End If
        End If
        ' Scans left to right. The first equal key gives an exact match, and the first greater key
        ' brackets the lookup key between that column and the one before it.
        For i = 1 To UBound(_strArrGrid, 1)
            ' For keys 10, 20 and 30, a lookup of 15 leaves ColumnNextKey at 20, and a lookup of
            ' 20 leaves it at 30.
            Select Case CompareValues(_strArrGrid(i, 0), _ColumnKey, _ColumnKeyType)
                Case Is < 1
                    If i < UBound(_strArrGrid, 1) Then
                        ColumnNextKey = _strArrGrid(i + 1, 0)
                    Else
                        ColumnNextKey = Nothing
                    End If
            End Select

            Select Case CompareValues(_strArrGrid(i, 0), _ColumnKey, _ColumnKeyType)
                Case 0
                    Match.Low = i
                    Match.High = i
                    Match.Factor = 1
                    Exit For
                Case 1
                    Dim X1, X2 As Double
                    Match.Low = i - 1
                    Match.High = i
                    ' Lower keeps the smaller bracketing column and Higher the larger: 15 between
                    ' 10 and 20 selects the column keyed 10 or 20.
                    If _ColumnMethod = LookupMethod.Lower Then
                        Match.High = Match.Low
                    End If
                    If _ColumnMethod = LookupMethod.Higher Then
                        Match.Low = Match.High
                    End If
                    ' For keys 10 and 20, a lookup of 12.5 gives a factor of 0.25. If a key cannot
                    ' be converted to Double, the catch puts full weight on High.
                    If _ColumnMethod = LookupMethod.Interpolate And _ColumnKeyType = KeyType.Numeric Then
                        Try
                            X1 = _strArrGrid(Match.Low, 0)
                            X2 = _strArrGrid(Match.High, 0)
                            Match.Factor = (CDbl(_ColumnKey) - X1) / (X2 - X1)
                        Catch ex As Exception
                            Match.Factor = 1
                        End Try
                    Else
                        Match.Factor = 1
                    End If
                    Exit For
            End Select
        Next
        ' Match accepts only an exact hit. Low stays -1 when every key is below the lookup key.
        If (Match.Low <> Match.High And _ColumnMethod = LookupMethod.Match) Or Match.Low = -1 Then
            Throw New Exception("The column key cannot be matched: " & _ColumnKey)
        End If
        GetColumnMatch = Match
    End Function
    ''' <summary>
    ''' Works like the column matcher, but runs down column 0 over every grid row, label rows
    ''' included.
    ''' </summary>
    Protected Function GetRowMatch() As LookupResult
        Dim i As Integer
        Dim Match As New LookupResult
        Match.Low = -1
        Match.High = -1

        If _RowKeyType = KeyType.Numeric Then
            i = CompareValues(_strArrGrid(0, 1), _RowKey, _RowKeyType)
            If i = 1 Then
                Throw New Exception("The row key is too low: " & _RowKey)
            End If
            i = CompareValues(_RowKey, _strArrGrid(0, UBound(_strArrGrid, 2)), _RowKeyType)
            If i = 1 Then
                Throw New Exception("The row key is too high: " & _RowKey)
            End If
        End If
        For i = 1 To UBound(_strArrGrid, 2)
            Select Case CompareValues(_strArrGrid(0, i), _RowKey, _RowKeyType)
                Case Is < 1
                    If i < UBound(_strArrGrid, 2) Then
                        RowNextKey = _strArrGrid(0, i + 1)
                    Else
                        RowNextKey = Nothing
                    End If
            End Select

            Select Case CompareValues(_strArrGrid(0, i), _RowKey, _RowKeyType)
                Case 0
                    Match.Low = i
                    Match.High = i
                    Match.Factor = 1
                    Exit For
                Case 1
                    Dim X1, X2 As Double
                    Match.Low = i - 1
                    Match.High = i
                    If _RowMethod = LookupMethod.Lower Then
                        Match.High = Match.Low
                    End If
                    If _RowMethod = LookupMethod.Higher Then
                        Match.Low = Match.High
                    End If
                    If _RowMethod = LookupMethod.Interpolate And _RowKeyType = KeyType.Numeric Then
                        Try
                            X1 = _strArrGrid(0, Match.Low)
                            X2 = _strArrGrid(0, Match.High)
                            Match.Factor = (CDbl(_RowKey) - X1) / (X2 - X1)
                        Catch ex As Exception
                            Match.Factor = 1
                        End Try
                    Else
                        Match.Factor = 1
                    End If
                    Exit For
            End Select
        Next
        If (Match.Low <> Match.High And _RowMethod = LookupMethod.Match) Or Match.Low = -1 Then
            Throw New Exception("The row key cannot be matched: " & _RowKey)
        End If
        GetRowMatch = Match
    End Function
    ''' <summary>
    ''' Works the same way over _Pages. Its indices point into that list, and Value turns them into
    ''' grid rows through each entry's Row.
    ''' </summary>
    Protected Function GetPageMatch() As LookupResult
        Dim i As Integer
        Dim Match As New LookupResult
        Match.Low = -1
        Match.High = -1

        If _PageKeyType = KeyType.Numeric Then
            i = CompareValues(_Pages(0).Value, _PageKey, _PageKeyType)
            If i = 1 Then
                Throw New Exception("The Page key is too low: " & _PageKey)
            End If
            i = CompareValues(_PageKey, _Pages(_Pages.Count - 1).Value, _PageKeyType)
            If i = 1 Then
                Throw New Exception("The Page key is too high: " & _PageKey)
            End If
        End If
        For i = 0 To _Pages.Count - 1
            Select Case CompareValues(_Pages(i).Value, _PageKey, _PageKeyType)
                Case Is < 1
                    If i < _Pages.Count - 1 Then
                        PageNextKey = _Pages(i + 1).Value
                    Else
                        PageNextKey = Nothing
                    End If
            End Select

            Select Case CompareValues(_Pages(i).Value, _PageKey, _PageKeyType)
                Case 0
                    Match.Low = i
                    Match.High = i
                    Match.Factor = 1
                    Exit For
                Case 1
                    Dim X1, X2 As Double
                    Match.Low = i - 1
                    Match.High = i
                    If _PageMethod = LookupMethod.Lower Then
                        Match.High = Match.Low
                    End If
                    If _PageMethod = LookupMethod.Higher Then
                        Match.Low = Match.High
                    End If
                    If _PageMethod = LookupMethod.Interpolate And _PageKeyType = KeyType.Numeric Then
                        Try
                            ' For page keys 1 and 3, a lookup of 2 gives a factor of 0.5.
                            X1 = _Pages(Match.Low).Value
                            X2 = _Pages(Match.High).Value
                            Match.Factor = (CDbl(_PageKey) - X1) / (X2 - X1)
                        Catch ex As Exception
                            Match.Factor = 1
                        End Try
                    Else
                        Match.Factor = 1
                    End If
                    Exit For
            End Select
        Next
        If (Match.Low <> Match.High And _PageMethod = LookupMethod.Match) Or Match.Low = -1 Then
            Throw New Exception("The Page key cannot be matched: " & _PageKey)
        End If
        GetPageMatch = Match
    End Function
    ''' <summary>
    ''' Linear blend: low 10, high 20 and factor 0.25 give 12.5. A factor of 0 returns low and a
    ''' factor of 1 returns high.
    ''' </summary>
    Protected Function Interpolate(ByVal loValue As Double, ByVal hiValue As Double,
                                   ByVal factor As Double) As Double
        Return loValue + (hiValue - loValue) * factor
    End Function
    ''' <summary>
    ''' Splits the text into lines on line feeds and into cells on tabs, and fills the grid column
    ''' by column within each row.
    ''' </summary>
    Protected Sub ReadData()
        Dim objSR As System.IO.StreamReader = Nothing
        Dim objCrypt As Encryption
        Dim Rows() As String = Nothing
        Dim arrData() As String
        Dim rowCount, colCount, j, k As Long
        Dim dataItem As String

        If System.IO.File.Exists(_DataFile) Then
            objCrypt = New Brinebex.Ixvofen.SelProg.Encryption(_DataFile)
            ' Files the helper reports as encrypted are turned into text by it; other files are
            ' read as plain text.
            If objCrypt.IsEncryptedFile Then
                _Table = objCrypt.UnScrambleFile
            Else
                objSR = System.IO.File.OpenText(_DataFile)
                _Table = objSR.ReadToEnd
                objSR.Close()
            End If
            ' Splitting on line feed alone leaves any carriage returns behind, and the cell trim
            ' below removes them.
            Rows = _Table.Split(vbLf)

        ElseIf _Data IsNot Nothing Then
            _Table = _Data
            Rows = _Data.Split(vbLf)
        Else
            Throw New Exception("LookupTable.ReadData: No data has been provided: " & _DataFile)
        End If

        ' The first line's field count sets the column count. A later line with fewer fields
        ' throws once k passes its last field.
        rowCount = UBound(Rows)
        arrData = Rows(0).Split(vbTab)
        colCount = UBound(arrData)

        ReDim _strArrGrid(colCount, rowCount)
        _DataValueType = KeyType.Numeric

        For j = 0 To rowCount
            arrData = Rows(j).Split(vbTab)
            ' A line with no tab, such as the empty one after a final newline, ends reading. The
            ' ReDim Preserve before each row means the grid stops at the last row read.
            If arrData.Length = 1 Then Exit For
            ReDim Preserve _strArrGrid(colCount, j)
            For k = 0 To colCount
                ' Cells are trimmed, so spaces or a carriage return left over from the line split do not
                ' end up in keys or values.
                dataItem = arrData(k).Trim
                _strArrGrid(k, j) = dataItem

                ' Header cells in row 0 and column 0 are excluded, so text keys do not make the
                ' values count as text.
                If j > 0 AndAlso k > 0 AndAlso Not IsNumeric(dataItem) Then
                    _DataValueType = KeyType.String
                End If

            Next
        Next
    End Sub
#End Region
#Region "Public Override Function"
    ''' <summary>
    ''' Reads the key range properties, so it needs a loaded grid. Under VB string comparison, an
    ''' unset Datafile also equals "".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New Text.StringBuilder

        sb.AppendLine([GetType]().FullName)

        If Datafile <> "" Then
            sb.AppendLine("DataFile: " & Datafile)
        ElseIf Data <> "" Then
            sb.AppendLine("Loaded from string")
        Else
            sb.AppendLine("No data")
        End If

        sb.AppendFormat("{0} columns with {1} keys ('{2}'..'{3}')", _
                                  ColumnCount, _
                                  _ColumnKeyType, _
                                  ColumnMinKey, _
                                  ColumnMaxKey)
        sb.AppendLine()
        sb.AppendFormat("{0} rows with {1} keys ('{2}'..'{3}')", _
                                  RowCount, _
                                  _RowKeyType, _
                                  RowMinKey, _
                                  RowMaxKey)
        sb.AppendLine()
        sb.AppendLine(GetType(TValue).Name & " values")
        sb.AppendLine("_DataValueType = " & _DataValueType.ToString)

        Return sb.ToString
    End Function
#End Region
End Class
#End Region

End Namespace
