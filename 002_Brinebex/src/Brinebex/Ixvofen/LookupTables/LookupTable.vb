Option Compare Text
Option Explicit On

Imports Brinebex.Ixvofen.LookupTables
Imports Brinebex.Ixvofen.SelProg
Imports System.IO
Imports System.Text


Namespace Brinebex.Ixvofen.LookupTables

''' <summary>
''' Result object for a LookupTable lookup request.
''' </summary>
''' <remarks>Objects of this class are returned by LookupTable.Lookup()</remarks>
Public Class LookupResult

    ''' <remarks>Index of the key corresponding to the low value of interpolation range</remarks>
    Public Low As Integer = -1

    ''' <remarks>Index of the key corresponding to the high value of interpolation range</remarks>
    Public High As Integer = -1

    ''' <remarks>Interpolation factor. This is a value from 0 to 1 (normally) that expresses the place of the requested value within the range defined by the Low and High keys.</remarks>
    Public Factor As Double = 1

    ''' <remarks>Indicates whether the key matches a single entry in the table</remarks>
    Public IsMatch As Boolean = False

    ''' <remarks>Index of the key that was selected</remarks>
    Public Index As Integer = -1

    ''' <remarks>Value of the selected key, or the interpolation factor</remarks>
    Public Value As Object = Nothing

End Class

''' <summary>
''' Represents a key for a LookupTable
''' </summary>
Public Class LookupKey

    ''' <summary>
    ''' Kept in strictly ascending order by Add. MinValue, MaxValue and the scan in Lookup depend on
    ''' that order.
    ''' </summary>
    Private _Values As New List(Of Object)
    ''' <summary>
    ''' Stays Match until the first Double key is added, which switches it to Interpolate.
    ''' </summary>
    Private _LookupMethod As LookupMethod = LookupMethod.Match
    ''' <summary>
    ''' Object means no key has been added yet. The first non-null key fixes the type.
    ''' </summary>
    Private _DataType As Type = GetType(Object)

    Property LookupMethod() As LookupMethod
        Get
            Return _LookupMethod
        End Get
        Set(ByVal Value As LookupMethod)
            _LookupMethod = Value
        End Set
    End Property

    Property DataType() As Type
        Get
            Return _DataType
        End Get
        Set(ByVal value As Type)
            _DataType = value
        End Set
    End Property

    Public ReadOnly Property Values() As IList(Of Object)
        Get
            Return _Values
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _Values.Count
        End Get
    End Property

    ReadOnly Property MinValue() As Object
        Get
            If Count <= 0 Then
                Return Nothing
            End If
            Return Values(0)
        End Get
    End Property

    ReadOnly Property MaxValue() As Object
        Get
            If Count <= 0 Then
                Return Nothing
            End If
            Return Values(Count - 1)
        End Get
    End Property

    ''' <summary>
    ''' Returns the key after the given one, MinValue when the given key is not present, and Nothing
    ''' after the last key.
    ''' </summary>
    Default ReadOnly Property NextValue(ByVal key As Object) As Object
        Get
            Dim index As Integer
            index = Values.IndexOf(key)
            If index < 0 Then Return MinValue
            If index < (Count - 1) Then Return Values(index + 1)
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Integer keys are stored as Double, so integer and fractional keys share one type and also
    ''' switch the method to Interpolate.
    ''' </summary>
    Public Sub Add(ByVal key As Object)
        If key IsNot Nothing Then
            If key.GetType Is GetType(Integer) Then
                key = CType(key, Double)
            End If
            If DataType Is GetType(Object) Then
                DataType = key.GetType
            End If
            ' All keys of one axis must have the same type, so a string key after numeric keys
            ' throws.
            If key.GetType IsNot DataType Then
                Throw New ArgumentException($"Type of key '{key}' ({key.GetType.Name}) does not match defined key type ({DataType.Name}).")
            End If
        End If
        ' Keys must arrive in strictly ascending order, and an equal key throws as a duplicate.
        ' The late-bound comparison follows Option Compare Text, so string keys that differ only
        ' in case count as duplicates.
        If _Values.Count > 0 Then
            If key <= _Values(_Values.Count - 1) Then
                Throw New ArgumentException($"Value of key '{key}' is not greater than the previous key '{_Values(_Values.Count - 1)}'.")
            End If
        End If
        _Values.Add(key)
        If key.GetType Is GetType(Double) Then
            Me.LookupMethod = LookupMethod.Interpolate
        End If
    End Sub

    Public Function Lookup(ByVal input As Object) As LookupResult
        Return Lookup(input, Me.LookupMethod)
    End Function

    ''' <summary>
    ''' Finds the keys that bracket the input and resolves them with the given method. If no key
    ''' qualifies, Index stays -1 and Value stays Nothing.
    ''' </summary>
    Public Function Lookup(ByVal key As Object, ByVal method As LookupMethod) As LookupResult
        Dim result As New LookupResult
        Dim diff As Integer
        Dim i As Integer
        Dim value2 As Double, value1 As Double

        ' The input is converted to the key type so CompareTo compares like with like. For
        ' example, Integer 5 becomes 5.0 on a Double axis.
        If key IsNot Nothing Then
            If key.GetType IsNot DataType Then
                key = Convert.ChangeType(key, DataType)
            End If
        End If

        ' After the scan, Low is the last key below the input and High is the first key at or
        ' above it; an equal key sets both. An input below all keys leaves Low at -1, and one
        ' above all keys leaves High at -1. Example: keys 10, 20, 30 and input 25 give Low 1 and
        ' High 2.
        For i = 0 To Values.Count - 1
            diff = Values(i).CompareTo(key)
            If diff < 0 Then
                result.Low = i
            ElseIf diff = 0 Then
                result.Low = i
                result.High = i
                Exit For
            Else
                result.High = i
                Exit For
            End If
        Next

        ' With a single key, any input not above it resolves to that key, so single-page and
        ' single-row tables still select index 0.
        If Count = 1 AndAlso result.High >= 0 Then
            result.Low = result.High
        End If

        Select Case method
            Case LookupMethod.Match
                'exact match required in table
                If result.Low >= 0 AndAlso result.Low = result.High Then
                    result.Factor = 1
                    result.Index = result.Low
                    result.Value = _Values(result.Low)
                End If
            Case LookupMethod.Lower
                'use lower key
                If result.Low >= 0 Then
                    result.Factor = 1
                    result.Index = result.Low
                    result.High = result.Low
                    result.Value = _Values(result.Low)
                End If
            Case LookupMethod.Higher
                'Use higher key
                If result.High >= 0 Then
                    result.Factor = 1
                    result.Index = result.High
                    result.Low = result.High
                    result.Value = _Values(result.High)
                End If
            Case Else
                'Interpolate
                If DataType Is GetType(Double) AndAlso result.Low >= 0 AndAlso result.High >= 0 Then
                    value1 = CDbl(Values(result.Low))
                    value2 = CDbl(Values(result.High))
                    ' Avoids a division by zero when the input equals a key exactly.
                    If value2 = value1 Then
                        result.Factor = 1
                        result.Index = result.Low
                        result.Value = _Values(result.Low)
                    Else
                        ' Example: keys 20 and 30 with input 25 give Factor 0.5. Index stays -1
                        ' here, so callers use Low, High and Factor.
                        result.Factor = (key - value1) / (value2 - value1)
                        result.Value = result.Factor
                    End If
                End If
        End Select

        ' IsMatch depends only on Factor, not on whether any index was found.
        result.IsMatch = Not (result.Factor = 0)
        Return result
    End Function

    Public Overrides Function ToString() As String
        Dim builder As String = $"LookupKey with {Count} {DataType.Name} values"
        If Count = 1 Then
            builder &= $": '{MinValue}'"
        ElseIf Count > 0 Then
            builder &= $": '{MinValue}'..'{MaxValue}'"
        End If
        builder &= $"; LookupMethod: {LookupMethod.ToString}"
        Return builder
    End Function

End Class

''' <summary>
''' Two-dimensional LookupTable
''' </summary>
Public Class LookupTable

    Private _DataFile As String = Nothing
    ''' <summary>
    ''' Indexed as page, column, row. The row dimension grows in steps of 10 while reading, so its
    ''' upper bound can exceed RowKeys.Count - 1.
    ''' </summary>
    Private _Values(,,) As Object
    Private _PageKeys As LookupKey
    Private _ColumnKeys As LookupKey
    Private _RowKeys As LookupKey
    Private _DataType As Type
    ''' <summary>
    ''' Shared by all instances. GetTable hands the same LookupTable object to every caller of a
    ''' file name, so any change to its keys or methods is seen by all of them.
    ''' </summary>
    Private Shared Cache As New LookupTableCache

    Public Property PageKeys() As LookupKey
        Get
            Return _PageKeys
        End Get
        Set(ByVal value As LookupKey)
            _PageKeys = value
        End Set
    End Property

    Public Property ColumnKeys() As LookupKey
        Get
            Return _ColumnKeys
        End Get
        Set(ByVal value As LookupKey)
            _ColumnKeys = value
        End Set
    End Property

    Public Property RowKeys() As LookupKey
        Get
            Return _RowKeys
        End Get
        Set(ByVal value As LookupKey)
            _RowKeys = value
        End Set
    End Property

    Public Property DataType() As Type
        Get
            Return _DataType
        End Get
        Set(ByVal value As Type)
            _DataType = value
        End Set
    End Property

    Public Property DataFile() As String
        Get
            Return _DataFile
        End Get
        Set(ByVal value As String)
            ' Setting the same file name again, ignoring case, does not reread the file.
            If String.Compare(value, _DataFile, True) = 0 Then
                Exit Property
            End If
            _DataFile = value
            ' ReadData appends to the existing keys without clearing them.
            ReadData()
        End Set
    End Property

    Sub New()
        PageKeys = New LookupKey
        ColumnKeys = New LookupKey
        RowKeys = New LookupKey
        DataType = GetType(Object)
        Console.WriteLine("Created new LookupTable containing no data")
    End Sub

    Sub New(ByVal filename As String)
        PageKeys = New LookupKey
        ColumnKeys = New LookupKey
        RowKeys = New LookupKey
        DataType = GetType(Object)
        Console.WriteLine("Created new LookupTable from file: " & filename)
        DataFile = filename
    End Sub

    Public Sub Load(ByVal filename As String)
        DataFile = filename
    End Sub

    ''' <summary>
    ''' Convenience function for no-page tables
    ''' </summary>
    Public Function Lookup(ByVal rowKey As Object, ByVal columnKey As Object) As Object
        Return Lookup(Nothing, Nothing, rowKey, Me.RowKeys.LookupMethod, columnKey, Me.ColumnKeys.LookupMethod)
    End Function

    Public Function Lookup(ByVal pageKey As Object, ByVal rowKey As Object, ByVal columnKey As Object) As Object
        Return Lookup(pageKey, Me.PageKeys.LookupMethod, rowKey, Me.RowKeys.LookupMethod, columnKey, Me.ColumnKeys.LookupMethod)
    End Function

    Public Function Lookup(ByVal rowKey As Object, ByVal rowMethod As Object, ByVal columnKey As Object, ByVal columnMethod As Object) As Object
        Return Lookup(Nothing, Nothing, rowKey, rowMethod, columnKey, columnMethod)
    End Function

    ''' <summary>
    ''' The method arguments are Object and are cast to LookupMethod, so Nothing becomes the enum's
    ''' zero value.
    ''' </summary>
    Public Function Lookup(ByVal pageKey As Object, ByVal pageMethod As Object, ByVal rowKey As Object, ByVal rowMethod As Object, ByVal columnKey As Object, ByVal columnMethod As Object) As Object
        Dim pageresult As LookupResult
        Dim rowresult As LookupResult
        Dim columnresult As LookupResult

        pageresult = PageKeys.Lookup(pageKey, CType(pageMethod, LookupMethod))
        columnresult = ColumnKeys.Lookup(columnKey, CType(columnMethod, LookupMethod))
        rowresult = RowKeys.Lookup(rowKey, CType(rowMethod, LookupMethod))

        ' Text tables are never interpolated. Each axis resolves to a single index, an
        ' interpolated key to the nearer of its two keys.
        If DataType Is GetType(String) Then
            'return the value from the closest column, row & page
            Return _Values(Closest(pageresult), Closest(columnresult), Closest(rowresult))
        End If

        'retrieve enclosing values, interpolate by the rowKey
        Dim lortmp As Object
        Dim hirtmp As Object
        'retrieve enclosing values
        lortmp = _Values(pageresult.Low, columnresult.Low, rowresult.Low)
        hirtmp = _Values(pageresult.Low, columnresult.Low, rowresult.High)
        Dim lorRvalue As Double
        Dim hirRvalue As Double
        'interpolate by the rowKey
        lorRvalue = Interpolate(CDbl(lortmp), CDbl(hirtmp), rowresult.Factor)

        'retrieve enclosing values, interpolate by the rowKey
        lortmp = _Values(pageresult.Low, columnresult.High, rowresult.Low)
        hirtmp = _Values(pageresult.Low, columnresult.High, rowresult.High)
        'interpolate by the rowKey
        hirRvalue = Interpolate(CDbl(lortmp), CDbl(hirtmp), rowresult.Factor)
        'interpolate by columnKey
        Lookup = Interpolate(lorRvalue, hirRvalue, columnresult.Factor)
        ' A single page, or a page resolved to one key, needs no second pass over pageresult.High.
        If PageKeys.Count <= 1 OrElse pageresult.Factor = 1 Then
            Exit Function
        End If

        'retrieve enclosing values, interpolate by the rowKey
        lortmp = _Values(pageresult.High, columnresult.Low, rowresult.Low)
        hirtmp = _Values(pageresult.High, columnresult.Low, rowresult.High)
        'interpolate by the rowKey
        lorRvalue = Interpolate(CDbl(lortmp), CDbl(hirtmp), rowresult.Factor)

        'retrieve enclosing values, interpolate by the rowKey
        lortmp = _Values(pageresult.High, columnresult.High, rowresult.Low)
        hirtmp = _Values(pageresult.High, columnresult.High, rowresult.High)
        'interpolate by the rowKey
        hirRvalue = Interpolate(CDbl(lortmp), CDbl(hirtmp), rowresult.Factor)
        Dim hiCvalue As Double
        'interpolate by the columnKey
        hiCvalue = Interpolate(lorRvalue, hirRvalue, columnresult.Factor)

        ' interpolate between loPvalue and hiPvalue 
        Lookup = Interpolate(CDbl(Lookup), hiCvalue, pageresult.Factor)
    End Function

    ''' <summary>
    ''' The selected key's index or, for a key interpolated between two keys (Value holds the
    ''' factor), the nearer of Low and High.
    ''' </summary>
    Private Shared Function Closest(ByVal result As LookupResult) As Integer
        If result.Index >= 0 OrElse result.Value Is Nothing Then Return result.Index
        Return If(result.Factor < 0.5, result.Low, result.High)
    End Function

    ''' <summary>
    ''' Linear blend: factor 0 returns loValue, factor 1 returns hiValue, and factors outside 0..1
    ''' extrapolate.
    ''' </summary>
    Protected Function Interpolate(ByVal loValue As Double, ByVal hiValue As Double, ByVal factor As Double) As Double
        Return loValue + (hiValue - loValue) * factor
    End Function

    ''' <summary>
    ''' The first line holds the first page key in brackets, followed by tab-separated column keys.
    ''' Each later line is either a "[page]" header or a row key followed by one cell per column.
    ''' Lines are split on Environment.NewLine, so a file with other line endings reads as a single
    ''' line.
    ''' </summary>
    Protected Overridable Sub ReadData()
        Dim reader As StreamReader = Nothing
        Dim rows As Integer
        Dim kp As Integer
        Dim kc As Integer
        Dim kr As Integer
        Dim lineIndex As Integer
        Dim linedata() As String
        Dim data() As String = Nothing

        If File.Exists(_DataFile) Then
            Dim encData As New Encryption(_DataFile)
            If encData.IsEncryptedFile Then
                data = Split(encData.UnScrambleFile, Environment.NewLine)

            Else

                reader = File.OpenText(_DataFile)
                data = Split(reader.ReadToEnd, Environment.NewLine)
                reader.Close()
            End If
        Else
            Throw New Exception("LookupTable.ReadData: No data has been provided: " & _DataFile)
        End If

        '1. read column keys from first line 
        linedata = data(0).Split(ControlChars.Tab)
        PageKeys.Add(DoubleOrString(StripBrackets(linedata(0))))
        Console.WriteLine("Added page '{0}': new bounds {1}p x {2}c x {3}r", PageKeys.MaxValue, PageKeys.Count, ColumnKeys.Count, RowKeys.Count)
        Console.WriteLine(PageKeys.ToString)

        For kp = 0 To UBound(linedata) - 1
            ColumnKeys.Add(DoubleOrString(linedata(kp + 1)))
            Console.WriteLine("Added column '{0}': new bounds {1}p x {2}c x {3}r", ColumnKeys.MaxValue, PageKeys.Count, ColumnKeys.Count, RowKeys.Count)
            Console.WriteLine(ColumnKeys.ToString)
        Next

        ' The second line alone decides the cell type. One non-numeric cell there makes the whole
        ' table String.
        DataType = GetType(Double)
        '4. determine table datatype (only 2nd line)
        linedata = data(1).Split(ControlChars.Tab)
        For kc = 1 To UBound(linedata)
            If DoubleOrString(linedata(kc)).GetType Is GetType(String) Then
                DataType = GetType(String)
                Exit For
            End If
        Next
        Console.WriteLine("Table DataType = " & DataType.Name)

        '5.1 Actual creation of lookup table
        ReDim _Values(PageKeys.Count - 1, ColumnKeys.Count - 1, 9)
        rows = 9

        '2. read rows
        For lineIndex = 1 To UBound(data)
            linedata = data(lineIndex).Split(ControlChars.Tab)
            ' A line without a tab, such as a trailing blank line, ends reading.
            If linedata.Length < 2 Then
                Exit For
            End If
            If linedata(0).StartsWith("[") Then
                'new page header; create new page(s)
                PageKeys.Add(DoubleOrString(StripBrackets(linedata(0))))
                ' ReDim Preserve can change only the last dimension, so the cells are copied into a
                ' larger array; the page is the first index, so each cell keeps its place.
                Dim grown(PageKeys.Count - 1, UBound(_Values, 2), UBound(_Values, 3)) As Object
                Array.Copy(_Values, grown, _Values.Length)
                _Values = grown
            Else
                ' Row keys must keep ascending through the whole file, or Add throws.
                RowKeys.Add(DoubleOrString(linedata(0)))
                '3. add rows data
                kp = PageKeys.Count - 1
                kr = RowKeys.Count - 1
                ' Each row needs at least one cell per column key; otherwise the index is out of
                ' range.
                For kc = 0 To ColumnKeys.Count - 1
                    _Values(kp, kc, kr) = DoubleOrString(linedata(kc + 1).Trim)
                Next

                'x. ReDim to expand preallocated space
                If RowKeys.Count = rows + 1 Then
                    ReDim Preserve _Values(kp, ColumnKeys.Count - 1, kr + 10)
                    rows += 10
                End If
            End If
        Next

    End Sub


#Region " Helper Methods "

    ''' <summary>
    ''' Check if input is string starting with '[' and ending with ']' and strip the brackets if found.
    ''' </summary>
    Private Shared Function StripBrackets(ByVal input As Object) As Object
        ' Brackets are removed only when both are present, so "[5]" gives "5" and "[5" is returned
        ' unchanged.
        If String.IsNullOrEmpty(input) Then Return input
        If input.GetType Is GetType(String) Then
            Dim instring As String = CType(input, String)
            If Not instring.StartsWith("[") Then Return input
            If Not instring.EndsWith("]") Then Return input
            Return Mid(CType(input, String), 2, Len(input) - 2)
        Else
            Return input
        End If
    End Function

    ''' <summary>
    ''' Check if input string is Double. If so, return double. If not, return original string.
    ''' </summary>
    Private Shared Function DoubleOrString(ByVal input As String, Optional ByVal formatProvider As System.IFormatProvider = Nothing) As Object
        ' Empty cells stay as empty strings.
        If String.IsNullOrEmpty(input) Then Return input
        If formatProvider Is Nothing Then formatProvider = Globalization.CultureInfo.InvariantCulture
        Dim value As Double
        ' Invariant culture makes parsing independent of the machine locale, so "2.5" is always
        ' 2.5. NumberStyles.Number also accepts group separators, so "1,5" parses as 15.
        If Double.TryParse(input, Globalization.NumberStyles.Number, formatProvider, value) Then
            Return value
        End If
        Return input
    End Function

#End Region

    Public Overrides Function ToString() As String
        Dim builder As New Text.StringBuilder
        builder.AppendLine(Me.GetType.FullName)
        builder.AppendLine("DataFile: " & DataFile)
        builder.AppendLine("PageKeys: " & PageKeys.ToString)
        builder.AppendLine("ColumnKeys: " & ColumnKeys.ToString)
        builder.AppendLine("RowKeys: " & RowKeys.ToString)
        builder.AppendLine("DataType: " & DataType.ToString)
        Return builder.ToString
    End Function

#Region " Cache "

    ''' <summary>
    ''' Return cached LookupTable
    ''' </summary>
    Public Shared Function GetTable(ByVal filename As String) As LookupTable
        ' The same file name, ignoring case, returns the same instance.
        Return Cache.Add(filename)
    End Function

    ''' <summary>
    ''' Cache object that consists of a Hashtable for CacheEntries and methods to manipulate the list.
    ''' </summary>
    Protected Class LookupTableCache

        ''' <summary>
        ''' Keys are case-insensitive, so names that differ only in case share one entry.
        ''' </summary>
        Private _Hashtable As New Hashtable(CaseInsensitiveHashCodeProvider.DefaultInvariant, CaseInsensitiveComparer.DefaultInvariant)

        ''' <summary>
        ''' Add LookupTable to the cache. If filename is already in the list, return the LookupTable. If not, create if and add it.
        ''' </summary>
        Public Function Add(ByVal filename As String) As LookupTable
            Dim entry As CacheEntry
            Dim key As String
            Dim path As String
            'try to locate file before adding it to the cache
            key = filename
            If Not _Hashtable.ContainsKey(key) Then
                path = filename
                If Not File.Exists(path) Then 'When the file can not be found, search for it in the datapath
                    path = PathUtil.LocateFile(filename)
                End If
                entry = New CacheEntry(path)
                _Hashtable.Add(key, entry)
                Console.WriteLine("Added LookupTable to cache: " & path)
            Else
                entry = CType(_Hashtable(key), CacheEntry)
                entry.CreateCount += 1
            End If
            Return entry.Table
        End Function

        ''' <summary>
        ''' Compress the cache by percentage
        ''' </summary>
        Public Sub Compress(Optional ByVal percentage As Integer = 100)
            ' Removes delCount entries, oldest TimeAdded first. Example: 8 entries at 25 percent
            ' remove 2. CInt rounds halves to even, so 10 entries at 25 percent also remove 2.
            Dim delCount As Integer = CInt((_Hashtable.Count * percentage) / 100)
            Dim idx As Integer
            Dim key As String
            Dim dtm As DateTime
            Dim entry As CacheEntry
            Dim minkey As String
            For idx = delCount To 1 Step -1
                dtm = Now
                minkey = ""
                For Each key In _Hashtable.Keys
                    entry = CType(_Hashtable(key), CacheEntry)
                    If entry.TimeAdded < dtm Then
                        minkey = key
                        dtm = entry.TimeAdded
                    End If
                Next
                ' An empty minkey means no entry older than the current time was found, so that
                ' pass removes nothing.
                If minkey <> "" Then
                    Console.WriteLine("Removing LookupTable from cache: " & CType(_Hashtable(minkey), CacheEntry).Key)
                    _Hashtable.Remove(minkey)
                End If
            Next
        End Sub

        Public Sub Dump()
            Dim item As DictionaryEntry
            For Each item In _Hashtable
                Dim entry As CacheEntry = CType(item.Value, CacheEntry)
            Next
        End Sub

        Protected Class CacheEntry
            Public Key As String
            Public Table As LookupTable
            Public TimeAdded As DateTime
            ''' <summary>
            ''' Stays -1 when the resolved path does not exist.
            ''' </summary>
            Public Size As Integer = -1
            ''' <summary>
            ''' Counts requests for this file, including the first one.
            ''' </summary>
            Public CreateCount As Integer = 1

            Public Sub New(ByVal filename As String)
                Me.Key = filename
                Me.Table = New LookupTable(Me.Key)
                Me.TimeAdded = Now
                Dim fi As New FileInfo(Me.Key)
                If fi.Exists Then
                    Me.Size = CInt(fi.Length)
                End If
            End Sub
        End Class
    End Class

#End Region

End Class


End Namespace
