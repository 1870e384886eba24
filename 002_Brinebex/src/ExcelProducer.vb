' Writes DataGridView contents into temporary SpreadsheetML (Excel 2003 XML) files and hands each
' file to ReportViewer.Open. Execute picks the path: with no grid it writes the three MainForm
' grids (results, specification, options) as separate worksheets through OutputGrid, and with a
' grid it writes that one grid through PrintGrid. Both paths lay out columns in display order and
' skip hidden columns. They turn cell text that parses as a number into Number cells and append
' MainForm.Notes below the data. GetExcelVersion separately reads the installed Excel version from
' the registry.
Imports Microsoft.Win32
Imports Brinebex.Ixvofen.SelProgNet

''' <summary>
''' Each public Execute call builds a new temporary workbook file, so one instance can be run more
''' than once.
''' </summary>
Public Class ExcelProducer

    ''' <summary>
    ''' When Nothing, Execute exports the three MainForm grids instead of a single grid.
    ''' </summary>
    Private _Grid As DataGridView
    Public ReadOnly Property Grid() As DataGridView
        Get
            Return _Grid
        End Get
    End Property

    Public Sub New(ByVal grid As DataGridView)
        _Grid = grid
    End Sub

    ''' <summary>
    ''' Chooses between the multi-grid export (no grid given) and the single-grid export.
    ''' </summary>
    Public Sub Execute()
        If _Grid Is Nothing Then
            PrintProjectItem()
        Else
            PrintGrid()
        End If
    End Sub

    ''' <summary>
    ''' Produces one worksheet per item of MainForm.CurrentProject, named after the item, with an
    ''' empty table and only the bold style defined.
    ''' </summary>
    Protected Sub PrintProject()
        'create and open Excel
        Dim xmlfile As String = MainForm.TempFileList.Add("", ".xml")
        ' The path comes from MainForm.TempFileList with an .xml extension, and the stream
        ' overwrites (False = no append) any existing content.
        Using sw As New System.IO.StreamWriter(xmlfile, False)

            'write the header
            sw.WriteLine("<?xml version=""1.0""?>")
            sw.WriteLine("<?mso-application progid=""Excel.Sheet""?>")
            sw.WriteLine("<ss:Workbook xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">")

            'write the style
            sw.WriteLine("    <ss:Styles>")
            sw.WriteLine("        <ss:Style ss:ID=""1"">")
            sw.WriteLine("           <ss:Font ss:Bold=""1""/>")
            sw.WriteLine("        </ss:Style>")
            sw.WriteLine("    </ss:Styles>")

            For Each pi As ProjectItem In MainForm.CurrentProject.Items
                'open the sheet
                sw.WriteLine(String.Format("    <ss:Worksheet ss:Name=""{0}"">", pi.Name))
                sw.WriteLine("        <ss:Table>")
                sw.WriteLine("        </ss:Table>")
                sw.WriteLine("    </ss:Worksheet>")
            Next

            'write the footer
            sw.WriteLine("</ss:Workbook>")

            'close stream
            sw.Close()
        End Using
        'open excel
        ReportViewer.Open(xmlfile)
    End Sub

    ''' <summary>
    ''' Exports the grid passed to the constructor as a single worksheet named after the grid, then
    ''' opens the file. Style 1 (bold, right-aligned) is used by the header row and style 2
    ''' (right-aligned) by numeric-looking columns.
    ''' </summary>
    Protected Sub PrintGrid()
        'create and open Excel
        Dim xmlfile As String = MainForm.TempFileList.Add("", ".xml")
        Using sw As New System.IO.StreamWriter(xmlfile, False)

            'write the header
            sw.WriteLine("<?xml version=""1.0""?>")
            sw.WriteLine("<?mso-application progid=""Excel.Sheet""?>")
            sw.WriteLine("<ss:Workbook xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">")

            'write the style
            sw.WriteLine("    <ss:Styles>")
            sw.WriteLine("        <ss:Style ss:ID=""1"">")
            sw.WriteLine("           <ss:Font ss:Bold=""1""/>")
            sw.WriteLine("           <ss:Alignment ss:Horizontal=""Right""/>")
            sw.WriteLine("        </ss:Style>")
            sw.WriteLine("        <ss:Style ss:ID=""2"">")
            sw.WriteLine("           <ss:Alignment ss:Horizontal=""Right""/>")
            sw.WriteLine("        </ss:Style>")
            sw.WriteLine("    </ss:Styles>")

            'open the sheet
            sw.WriteLine(String.Format("    <ss:Worksheet ss:Name=""{0}"">", Grid.Name))
            sw.WriteLine("        <ss:Table>")

            'initialise the columns
            Dim colIndexes As New SortedDictionary(Of Integer, Integer)
            ' Maps each DisplayIndex to the real column index so that output follows what the user
            ' sees. For example, columns A, B, C with DisplayIndex 2, 0, 1 give {0→1, 1→2, 2→0},
            ' written as B, C, A. Add throws if two columns share a DisplayIndex, and later
            ' lookups by 0..Count-1 need every index in that range to be present.
            For iCol As Integer = 0 To Grid.Columns.Count - 1
                colIndexes.Add(Grid.Columns(iCol).DisplayIndex, iCol)
            Next

            'write the columns
            For iCol As Integer = 0 To Grid.Columns.Count - 1
                ' Hidden columns get no Column element, so column widths stay aligned with the
                ' visible cells written below.
                If Grid.Columns(colIndexes(iCol)).Visible Then
                    If Grid.Columns(colIndexes(iCol)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
                        sw.WriteLine(String.Format("            <ss:Column ss:Width=""{0}"" ss:StyleID=""2""/>", Grid.Columns(colIndexes(iCol)).Width))
                    Else
                        sw.WriteLine(String.Format("            <ss:Column ss:Width=""{0}""/>", Grid.Columns(colIndexes(iCol)).Width))
                    End If
                End If
            Next

            'write headers
            sw.WriteLine("            <ss:Row ss:StyleID=""1"">")
            ' The header row applies style 1 and escapes each header text so that characters such
            ' as < and & stay valid XML.
            For iCol As Integer = 0 To Grid.Columns.Count - 1
                If Grid.Columns(colIndexes(iCol)).Visible Then
                    sw.WriteLine("                <ss:Cell>")
                    sw.WriteLine(String.Format("                   <ss:Data ss:Type=""String"">{0}</ss:Data>", Security.SecurityElement.Escape(Grid.Columns(colIndexes(iCol)).HeaderText)))
                    sw.WriteLine("                </ss:Cell>")
                End If
            Next
            sw.WriteLine("            </ss:Row>")

            'write datas
            For iRow As Integer = 0 To Grid.RowCount - 1
                ' One XML row per grid row, including any new-row placeholder the grid counts in
                ' RowCount.
                sw.WriteLine(String.Format("            <ss:Row>", Grid.Rows(iRow).Height))
                For ICol As Integer = 0 To Grid.Columns.Count - 1
                    If Grid.Columns(colIndexes(ICol)).Visible Then
                        sw.WriteLine("                <ss:Cell>")
                        Dim cell As DataGridViewCell = Nothing
                        Dim txt As String = ""
                        Try
                            ' Combo box cells use FormattedValue so the exported text is the
                            ' displayed item rather than its underlying value. Any exception while
                            ' reading leaves txt empty, and that cell is written as an empty
                            ' string.
                            cell = Grid(colIndexes(ICol), iRow)
                            If TypeOf cell Is DataGridViewComboBoxCell Then
                                txt = CType(cell, DataGridViewComboBoxCell).FormattedValue
                            Else
                                txt = cell.Value
                            End If
                        Catch ex As Exception
                        End Try
                        Dim y As Double
                        ' Text is tried first in the current culture. For example, where the
                        ' decimal separator is a comma, "1,5" parses to 1.5 and is rewritten
                        ' invariantly as 1.5, since SpreadsheetML numbers need a dot separator.
                        If Double.TryParse(txt, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, y) Then
                            txt = String.Format(Globalization.CultureInfo.InvariantCulture, "{0}", y)
                            sw.WriteLine(String.Format("                   <ss:Data ss:Type=""Number"">{0}</ss:Data>", txt))
                        ElseIf Double.TryParse(txt, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, y) Then
                            ' Reached only when the current culture rejects the text but invariant
                            ' parsing accepts it, so the original text is written unchanged.
                            ' NumberStyles.Any also admits currency symbols, thousands separators
                            ' and parentheses.
                            sw.WriteLine(String.Format("                   <ss:Data ss:Type=""Number"">{0}</ss:Data>", txt))
                        Else
                            sw.WriteLine(String.Format("                   <ss:Data ss:Type=""String"">{0}</ss:Data>", Security.SecurityElement.Escape(txt)))
                        End If
                        sw.WriteLine("                </ss:Cell>")
                    End If
                Next
                sw.WriteLine("            </ss:Row>")
            Next

            ' When notes exist, one empty row is written as a spacer, followed by one String cell
            ' per notes line, below the grid data.
            If MainForm.Notes IsNot Nothing AndAlso MainForm.Notes.Text <> "" Then
                sw.WriteLine("            <ss:Row>")
                sw.WriteLine("            </ss:Row>")

                For Each s As String In MainForm.Notes.Lines
                    sw.WriteLine("            <ss:Row>")
                    sw.WriteLine("                <ss:Cell>")
                    sw.WriteLine(String.Format("                   <ss:Data ss:Type=""String"">{0}</ss:Data>", Security.SecurityElement.Escape(s)))
                    sw.WriteLine("                </ss:Cell>")
                    sw.WriteLine("            </ss:Row>")
                Next
            End If

            'close the sheet
            sw.WriteLine("        </ss:Table>")
            sw.WriteLine("    </ss:Worksheet>")


            'write the footer
            sw.WriteLine("</ss:Workbook>")

            'close stream
            sw.Close()
        End Using
        'open excel
        ReportViewer.Open(xmlfile)
    End Sub

    ''' <summary>
    ''' Writes one workbook with three worksheets in a fixed order (results, specification,
    ''' options), all sharing the same style block, then opens it.
    ''' </summary>
    Protected Sub PrintProjectItem()
        'open and create xml file
        Dim xmlfile As String = MainForm.TempFileList.Add("", ".xml")
        Using sw As New System.IO.StreamWriter(xmlfile, False)

            'write the header
            sw.WriteLine("<?xml version=""1.0""?>")
            sw.WriteLine("<?mso-application progid=""Excel.Sheet""?>")
            sw.WriteLine("<ss:Workbook xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">")

            'write the style
            sw.WriteLine("    <ss:Styles>")
            sw.WriteLine("        <ss:Style ss:ID=""1"">")
            sw.WriteLine("           <ss:Font ss:Bold=""1""/>")
            sw.WriteLine("           <ss:Alignment ss:Horizontal=""Right""/>")
            sw.WriteLine("        </ss:Style>")
            sw.WriteLine("        <ss:Style ss:ID=""2"">")
            sw.WriteLine("           <ss:Alignment ss:Horizontal=""Right""/>")
            sw.WriteLine("        </ss:Style>")
            sw.WriteLine("    </ss:Styles>")

            'outputs
            OutputGrid(sw, MainForm.ResultsGrid)

            'spec
            OutputGrid(sw, MainForm.SpecificationGrid)

            'options
            OutputGrid(sw, MainForm.OptionsGrid)

            'write the footer
            sw.WriteLine("</ss:Workbook>")

            'close stream
            sw.Close()
        End Using
        'open excel
        ReportViewer.Open(xmlfile)
    End Sub

    ''' <summary>
    ''' Writes one complete Worksheet element for the given grid into an already open workbook
    ''' stream. The caller must have written the header and styles before calling, and must write
    ''' the footer afterwards. Its body follows the same steps as PrintGrid.
    ''' </summary>
    Private Sub OutputGrid(ByVal stream As System.IO.StreamWriter, ByVal grid As DataGridView)
        'open the sheet
        stream.WriteLine(String.Format("    <ss:Worksheet ss:Name=""{0}"">", grid.Name))
        stream.WriteLine("        <ss:Table>")

        'initialise the columns
        Dim colIndexes As New SortedDictionary(Of Integer, Integer)
        For iCol As Integer = 0 To grid.Columns.Count - 1
            ' DisplayIndex to column index map, so that columns appear in on-screen order;
            ' duplicate display indexes make Add throw.
            colIndexes.Add(grid.Columns(iCol).DisplayIndex, iCol)
        Next

        'write the columns
        For iCol As Integer = 0 To grid.Columns.Count - 1
            If grid.Columns(colIndexes(iCol)).Visible Then
                If grid.Columns(colIndexes(iCol)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
                    stream.WriteLine(String.Format("            <ss:Column ss:Width=""{0}"" ss:StyleID=""2""/>", grid.Columns(colIndexes(iCol)).Width))
                Else
                    stream.WriteLine(String.Format("            <ss:Column ss:Width=""{0}"" />", grid.Columns(colIndexes(iCol)).Width))
                End If
            End If
        Next

        'write headers
        stream.WriteLine("            <ss:Row ss:StyleID=""1"">")
        For iCol As Integer = 0 To grid.Columns.Count - 1
            If grid.Columns(colIndexes(iCol)).Visible Then
                stream.WriteLine("                <ss:Cell>")
                stream.WriteLine(String.Format("                   <ss:Data ss:Type=""String"">{0}</ss:Data>", Security.SecurityElement.Escape(grid.Columns(colIndexes(iCol)).HeaderText)))
                stream.WriteLine("                </ss:Cell>")
            End If
        Next
        stream.WriteLine("            </ss:Row>")

        'write datas
        For iRow As Integer = 0 To grid.RowCount - 1
            ' Each grid row becomes one XML row, with only visible columns contributing cells.
            stream.WriteLine(String.Format("            <ss:Row>", grid.Rows(iRow).Height))
            For ICol As Integer = 0 To grid.Columns.Count - 1
                If grid.Columns(colIndexes(ICol)).Visible Then
                    stream.WriteLine("                <ss:Cell>")

                    Dim oCell As DataGridViewCell = Nothing
                    Dim cellContent As String = ""
                    Try
                        ' FormattedValue for combo boxes gives the shown text. Errors reading a
                        ' cell are swallowed, and the cell is then written as an empty string.
                        oCell = grid(colIndexes(ICol), iRow)
                        If TypeOf oCell Is DataGridViewComboBoxCell Then
                            cellContent = CType(oCell, DataGridViewComboBoxCell).FormattedValue
                        Else
                            cellContent = oCell.Value
                        End If
                    Catch ex As Exception
                    End Try

                    Dim y As Double
                    ' Current-culture parse first, with the value rewritten in invariant form.
                    ' Invariant parse second, with the text kept as is. Anything else is escaped
                    ' and written as a String cell.
                    If Double.TryParse(cellContent, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, y) Then
                        cellContent = String.Format(Globalization.CultureInfo.InvariantCulture, "{0}", y)
                        stream.WriteLine(String.Format("                   <ss:Data ss:Type=""Number"">{0}</ss:Data>", cellContent))
                    ElseIf Double.TryParse(cellContent, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, y) Then
                        stream.WriteLine(String.Format("                   <ss:Data ss:Type=""Number"">{0}</ss:Data>", cellContent))
                    Else
                        stream.WriteLine(String.Format("                   <ss:Data ss:Type=""String"">{0}</ss:Data>", Security.SecurityElement.Escape(cellContent)))
                    End If
                    stream.WriteLine("                </ss:Cell>")
                End If
            Next
            stream.WriteLine("            </ss:Row>")
        Next

        ' The notes are appended to every worksheet this method writes, so in the three-grid
        ' export they appear under each of the three grids.
        If MainForm.Notes IsNot Nothing AndAlso MainForm.Notes.Text <> "" Then
            stream.WriteLine("            <ss:Row>")
            stream.WriteLine("            </ss:Row>")

            For Each s As String In MainForm.Notes.Lines
                stream.WriteLine("            <ss:Row>")
                stream.WriteLine("                <ss:Cell>")
                stream.WriteLine(String.Format("                   <ss:Data ss:Type=""String"">{0}</ss:Data>", Security.SecurityElement.Escape(s)))
                stream.WriteLine("                </ss:Cell>")
                stream.WriteLine("            </ss:Row>")
            Next
        End If

        'close the sheet
        stream.WriteLine("        </ss:Table>")
        stream.WriteLine("    </ss:Worksheet>")
    End Sub

    ''' <summary>
    ''' Returns 0 when HKEY_CLASSES_ROOT has no Excel.Application key. Otherwise it returns the
    ''' number after the last dot of the CurVer default value.
    ''' </summary>
    Public Shared Function GetExcelVersion() As Integer
        Dim res As Integer = 0

        Dim regKey As Microsoft.Win32.RegistryKey
        ' OpenSubKey returns Nothing rather than throwing when the key is absent, which the check
        ' below relies on.
        regKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Excel.Application")

        If regKey IsNot Nothing Then

            Try

                If regKey IsNot Nothing Then

                    Dim regKeyVer As Microsoft.Win32.RegistryKey
                    regKeyVer = regKey.OpenSubKey("CurVer")

                    If regKeyVer Is Nothing Then
                        ' This exception is not caught here; the Finally still closes regKey
                        ' before it propagates to the caller.
                        Throw New InvalidOperationException("Excel.Application exists but CurVer is missing.")
                    End If

                    Try
                        ' Path.GetExtension takes the text from the last dot onward. The dot is
                        ' then removed and CInt converts the rest, which throws if that rest is
                        ' not numeric.
                        Dim ext As String = System.IO.Path.GetExtension(CStr(regKeyVer.GetValue("")))
                        res = CInt(ext.Replace(".", ""))
                    Finally
                        regKeyVer.Close()
                    End Try

                End If

            Finally
                regKey.Close()
            End Try

        End If

        Return res

    End Function

    ''' <summary>
    ''' Interactive check that shows how a typed string parses under the fr-FR and invariant
    ''' cultures. It loops until the input box returns an empty string.
    ''' </summary>
    Private Sub TestNumbers()
        Dim res As String = ""

        Dim test As String = ""

        Dim invariantCultureInfo As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim frCultureInfo As New Globalization.CultureInfo("fr-FR")

        While True

            test = InputBox("Enter a string to be tested", "TestNumbers")
            If test = "" Then
                Exit While
            End If

            res = test

            Dim d As Double
            ' Each culture is tried independently, so the message shows both results when both
            ' succeed, or only the input when neither does.
            If Double.TryParse(test, Globalization.NumberStyles.Any, frCultureInfo, d) Then
                res &= vbCrLf & "Number in fr-FR culture: " & d.ToString(frCultureInfo)
            End If

            If Double.TryParse(test, Globalization.NumberStyles.Any, invariantCultureInfo, d) Then
                res &= vbCrLf & "Number in invariant culture: " & d.ToString(invariantCultureInfo)
            End If

            MsgBox(res)

        End While

    End Sub

End Class
