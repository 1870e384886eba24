' Reads product data from a folder whose path the constructor fetches from a selector object.
' Range files (*.rng, read as INI files) become Range objects, and Options.xml becomes translated,
' priced Option objects with group and model rules. GetResultData reads fields from the DataSet
' behind ResultsData. Every range and option query rereads the disk; nothing is cached. Option
' Compare Text makes string equality here, Select Case included, ignore case.
Option Compare Text

Imports NLog
Imports System.IO
Imports Brinebex.Ixvofen

Public Class DataManager

    Private _DataPath As String = ""
    Private _ResultsData As New Xml.XmlDataDocument

    Public Shared Logger As Logger = LogManager.GetCurrentClassLogger

    ''' <summary>
    ''' Shared instance; its constructor looks up DataPath, and each new instance repeats that
    ''' lookup.
    ''' </summary>
    Public Shared ReadOnly [Default] As New DataManager


    Public ReadOnly Property DataPath() As String
        Get
            Return _DataPath
        End Get
    End Property

    Public Property ResultsData() As Xml.XmlDataDocument
        Get
            Return _ResultsData
        End Get
        Set(ByVal value As Xml.XmlDataDocument)
            _ResultsData = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the selector's product type to "cool", calls GetInfo and keeps its DataPath parameter,
    ''' then releases the selector when it is a COM object. A failure only shows a message box and
    ''' leaves DataPath empty, so later lookups use relative paths.
    ''' </summary>
    Public Sub New()
        Try

            Dim Selector As New ICGProductSelector.ProductSelector
            Selector.ProductType = "cool"
            Selector.GetInfo("")
            _DataPath = Selector.Parameters("DataPath")
            If Runtime.InteropServices.Marshal.IsComObject(Selector) Then Runtime.InteropServices.Marshal.ReleaseComObject(Selector)


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a Range for each *.rng file in the product's folder, or an empty list when that
    ''' folder does not exist; the path is DataPath and productType joined with no separator added.
    ''' </summary>
    Public Function GetRanges(ByVal productType As String) As List(Of Range)

        Dim Result As New List(Of Range)
        Dim Directory As String = DataPath & productType
        ' Glycol ranges share the cool folder and are told apart by the Glycol entry in each file.
        If productType = "glyc" Then Directory = DataPath & "cool"

        Dim RngFile As String
        Dim IniGlyc As IniFile
        Dim DirGlyc As IniFile

        If IO.Directory.Exists(Directory) Then
            For Each FileName As String In IO.Directory.GetFiles(Directory, "*.rng")
                RngFile = FileName
                Select Case productType
                    Case "cool"
                        IniGlyc = New IniFile(RngFile)
                        ' Cool keeps files whose Glycol flag is false or absent.
                        If IniGlyc.GetBoolean("Range", "Glycol", False) = True Then Continue For
                    Case "glyc"
                        DirGlyc = New IniFile(RngFile)
                        ' Glyc keeps files whose Glycol value is non-zero, and a missing entry
                        ' defaults to 1; a file without the entry is therefore listed under both
                        ' cool and glyc.
                        If DirGlyc.GetInteger("Range", "Glycol", 1) = 0 Then Continue For
                End Select
                Result.Add(New Range(RngFile))
            Next
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Rebuilds the whole range list and returns the first range whose name matches, ignoring case,
    ''' or Nothing.
    ''' </summary>
    Public Function GetRange(ByVal productType As String, ByVal rangeName As String) As Range

        Dim ranges As List(Of Range) = Me.GetRanges(productType)

        For Each Item As Range In ranges
            If Item.Name = rangeName Then Return Item
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Builds an Option for each Options.xml element whose type attribute equals productType;
    ''' formula, type, model and group default to empty strings, and a missing file gives an empty
    ''' list.
    ''' </summary>
    Public Function GetOptions(ByVal productType As String) As List(Of [Option])

        Dim Document As New Xml.XmlDocument
        Dim Result As New List(Of [Option])

        Dim FileName As String = Path.Combine(DataPath, "Options.xml")

        If File.Exists(FileName) Then

            Document.Load(FileName)

            ' The XPath test on the type attribute is case-sensitive, unlike the other comparisons
            ' in this file.
            For Each Node As Xml.XmlNode In Document.SelectNodes(String.Format("//Option[@type='{0}']", productType))

                Dim Item As New DataManager.Option(Node.Attributes("name").Value)

                Item.Title = Translation.Translator.Default.Translate(Node.Attributes("title").Value)

                ' The price is read in the invariant culture first, so "12.5" gives 12.5. If that
                ' throws, the dot becomes a comma and the current culture is tried. Anything still
                ' unreadable, including a missing listprice, becomes 0.
                Try
                    Item.Price = Double.Parse(Node.Attributes("listprice").Value, Globalization.CultureInfo.InvariantCulture)
                Catch ex As Exception
                    Try
                        Item.Price = Double.Parse(Node.Attributes("listprice").Value.Replace(".", ","))
                    Catch ex2 As Exception
                        Item.Price = 0
                    End Try
                End Try

                Item.Formula = XmlUtil.GetAttributeText(Node, "formula", "")
                Item.ProductType = XmlUtil.GetAttributeText(Node, "type", "")
                Item.Applicability = XmlUtil.GetAttributeText(Node, "model", "")
                Item.Group = XmlUtil.GetAttributeText(Node, "group", "")

                Result.Add(Item)

            Next

        End If


        Return Result

    End Function

    ''' <summary>
    ''' Filters the full option list by group, ignoring case.
    ''' </summary>
    Public Function GetOptions(ByVal productType As String, ByVal optionGroup As String) As List(Of [Option])

        Dim Result As New List(Of [Option])

        For Each Option1 As [Option] In GetOptions(productType)
            If Option1.Group = optionGroup Then Result.Add(Option1)
        Next

        Return Result

    End Function


    ''' <summary>
    ''' Like the group filter, but also keeps only options whose model rules accept modelName.
    ''' </summary>
    Public Function GetOptions(ByVal productType As String, ByVal optionGroup As String, ByVal modelName As String) As List(Of [Option])

        Dim Result As New List(Of [Option])

        For Each Option1 As [Option] In GetOptions(productType)
            If Option1.Group = optionGroup AndAlso Option1.IsApplicable(modelName) Then Result.Add(Option1)
        Next

        Return Result

    End Function

    ''' <summary>
    ''' Maps each distinct group name of the product's options to its translated text, sorted by the
    ''' untranslated name; options without a group attribute are ignored.
    ''' </summary>
    Public Function GetOptionGroups(ByVal productType As String) As SortedDictionary(Of String, String)

        Dim Document As New Xml.XmlDocument
        Dim Result As New SortedDictionary(Of String, String)

        Dim FileName As String = Path.Combine(DataPath, "Options.xml")

        If File.Exists(FileName) Then

            Document.Load(FileName)

            For Each Node As Xml.XmlNode In Document.SelectNodes(String.Format("//Option[@type='{0}']", productType))

                If Node.Attributes("group") IsNot Nothing Then

                    Dim GroupName As String = Node.Attributes("group").Value

                    ' Keys use the dictionary's own comparer, not Option Compare Text, so names
                    ' that differ only in case become separate groups.
                    If Not Result.ContainsKey(GroupName) Then
                        Result.Add(GroupName, Translation.Translator.Default.Translate(GroupName))
                    End If

                End If

            Next

        End If


        Return Result

    End Function

    ''' <summary>
    ''' Get a row or requirements data value
    ''' </summary>
    ''' <param name="rowID">The ID of the row to get the data from</param>
    ''' <param name="fieldName">The name of the data to get</param>
    ''' <param name="default">The value to use if the field has no value. Defaults to Nothing</param>
    Public Function GetResultData(ByVal rowID As String, ByVal fieldName As String, Optional ByVal [default] As Object = Nothing) As Object

        If Me.ResultsData Is Nothing Then Throw New InvalidOperationException("The ResultsData property has not been set.")

        Dim Set1 As DataSet = Me.ResultsData.DataSet

        If Set1 Is Nothing Then Throw New InvalidOperationException("The ResultsData.DataSet property has not been set.")

        Try
            ' Looks first for the row whose id equals rowID; single quotes are doubled so the
            ' value stays one literal in the filter, e.g. a'b becomes 'a''b'.
            If Set1.Tables("row") IsNot Nothing Then
                Dim View As New DataView(Set1.Tables("row"))
                View.RowFilter = "id='" & Replace(rowID, "'", "''") & "'"
                If View.Count > 0 AndAlso Set1.Tables("row").Columns.Contains(fieldName) AndAlso View(0).Item(fieldName) IsNot Nothing Then
                    ' A matching row with a DBNull field returns the default at once, without
                    ' consulting requirements.
                    If Not IsDBNull(View(0).Item(fieldName)) Then
                        Return View(0).Item(fieldName)
                    Else
                        Return [default]
                    End If
                End If
            End If

        Catch ex As Exception
            Console.WriteLine("Error reading <row>: " & ex.Message)
        End Try

        ' Reached when the row table, matching row or column is missing, or reading it threw; the
        ' field then comes from the first requirements row.
        Try
            If Set1.Tables("requirements") IsNot Nothing Then
                Dim View As New DataView(Set1.Tables("requirements"))
                If View.Count > 0 AndAlso Set1.Tables("requirements").Columns.Contains(fieldName) AndAlso View(0).Item(fieldName) IsNot Nothing Then
                    If Not IsDBNull(View(0).Item(fieldName)) Then
                        Return View(0).Item(fieldName)
                    Else
                        Return [default]
                    End If
                End If
            End If

        Catch ex As Exception
            Console.WriteLine("Error reading <requirements>: " & ex.Message)
        End Try

        Return [default]

    End Function

    ''' <summary>
    ''' Wraps one range file: Name comes from the file name, and the other properties reread the INI
    ''' entries each time they are read.
    ''' </summary>
    Public Class Range
        Private _Name As String
        Private IniFile As IniFile

        Public ReadOnly Property Name() As String
            Get
                Return _Name
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                ' A leading "|" is dropped and the rest become spaces, so "|Fan|Coil" gives "Fan
                ' Coil". An empty entry gives an empty description.
                Dim Result As String = Me.IniFile.GetString("Range", "Description", "No description found.")
                If Result.StartsWith("|") Then Result = Mid(Result, 2)
                Result = Result.Replace("|", " ")
                Return Result
            End Get
        End Property

        Public ReadOnly Property Status() As String
            Get
                Return Me.IniFile.GetString("Range", "Status", "Unknown")
            End Get
        End Property

        Public ReadOnly Property AdiabaticOption() As Boolean
            Get
                ' Only the text "1" counts as true, and a missing entry defaults to "1", so ranges
                ' without the setting offer the option.
                Return Me.IniFile.GetString("Performance", "Adiabatic Option", "1") = "1"
            End Get
        End Property

        Public ReadOnly Property DrawingFile() As String
            Get
                Dim DataPath As String = IO.Path.GetDirectoryName(Me.IniFile.FileName)
                ' The drawing is looked up beside the range file; an empty entry gives just the
                ' folder with a trailing backslash.
                Return DataPath & "\" & Me.IniFile.GetString("Range", "Drawing File", "")
            End Get
        End Property

        Friend Sub New(ByVal filename As String)

            If Not File.Exists(filename) Then
                Throw New ArgumentException("Range file not found: " & filename, "filename")
            End If

            ' Names are upper-cased, so "abc.rng" gives "ABC".
            _Name = UCase(Path.GetFileNameWithoutExtension(filename))
            Me.IniFile = New IniFile(filename)

        End Sub

    End Class

    ''' <summary>
    ''' Splits a model name into range and size by pattern: "XYZ40" gives range "XYZ" and size "40",
    ''' and a name with no match gives empty strings.
    ''' </summary>
    Public Class Model
        Public Name As String

        Public ReadOnly Property RangeName() As String
            Get
                Return System.Text.RegularExpressions.Regex.Match(Me.Name, "[A-Z]{2,4}", System.Text.RegularExpressions.RegexOptions.IgnoreCase).ToString.ToUpper
            End Get
        End Property

        Public ReadOnly Property Size() As String
            Get
                ' Group 1 is up to three digits or dots after the first letter that has such a
                ' run; in "XYZ40" the letter Z comes before "40".
                Return System.Text.RegularExpressions.Regex.Match(Me.Name, "[A-Z]((\d|\.){1,3})", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).ToString
            End Get
        End Property

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

    End Class

    Public Class [Option]

        ''' <summary>
        ''' Title "Heater" with Value 1234.5 gives "Heater - 1,234.50" in a culture that groups with
        ''' commas.
        ''' </summary>
        Private Const TextFormat As String = "{0} - {1:N2}"

        Public Shared Logger As Logger = LogManager.GetCurrentClassLogger

        Public ReadOnly Name As String
        Public Title As String
        Public Price As Double
        Public Formula As String = ""
        Public ProductType As String = ""
        Public Applicability As String = ""
        Public Group As String = ""

        ''' <summary>
        ''' Shows Value, not the list Price; a NaN Value replaces the amount with an error note.
        ''' </summary>
        Public ReadOnly Property Text() As String
            Get
                If Double.IsNaN(Me.Value) Then
                    Return Me.Title & " - error calculating price"
                Else
                    Return String.Format(TextFormat, Me.Title, Me.Value)
                End If
            End Get
        End Property

        ''' <summary>
        ''' GetOptions leaves this at 0; Text displays it.
        ''' </summary>
        Public Property Value() As Double

        Public ReadOnly Property Self() As DataManager.Option
            Get
                Return Me
            End Get
        End Property

        ' Mono's grid combo box cells show the value itself rather than its DisplayMember.
        Public Overrides Function ToString() As String
            Return Me.Text
        End Function

        Public Sub New(ByVal name As String)
            Me.Name = name
            Me.Title = name
        End Sub

        ''' <summary>
        ''' Walks the comma-separated model patterns in Applicability, where a leading "-" marks an
        ''' exclusion. A matching inclusion sets the result to True, a matching exclusion returns
        ''' False at once whatever came before, and non-matching entries change nothing. If "A" and
        ''' "-B" both match, the answer is False; an empty Applicability gives False.
        ''' </summary>
        Public Function IsApplicable(ByVal modelName As String) As Boolean

            Dim Result As Boolean = False

            Dim Applicabilities As String() = Me.Applicability.Split(",")

            For Each Applicability As String In Applicabilities

                Applicability = Trim(Applicability)

                If Len(Applicability) = 0 Then Continue For

                Dim Excluded As Boolean = False

                If Left(Applicability, 1) = "-" Then
                    Excluded = True
                    Applicability = Mid(Applicability, 2)
                End If

                If Wildcard.IsMatch(modelName, Applicability, System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                    If Excluded Then
                        Result = False
                        Exit For
                    Else
                        Result = True
                    End If
                Else
                    If Excluded Then Continue For
                End If

            Next

            Return Result

        End Function

        Public Function IsApplicable(ByVal model As DataManager.Model) As Boolean
            Return Me.IsApplicable(model.Name)
        End Function

    End Class

End Class
