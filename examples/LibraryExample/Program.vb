Imports System.Data.SqlClient

''' <summary>
''' Calls one library job per run, picked by the first argument, and prints its result.
''' </summary>
Module Program

    Private Const Usage As String =
        "Usage: LibraryExample <job> [input]" & vbLf &
        "  datecode [yyyy-mm-dd | date code]   make and parse each date code format, or parse a code" & vbLf &
        "  calendar [yyyy-mm-dd]               ISO week, ICG week and ICG period" & vbLf &
        "  filter <text> <filter>              string filter: commas, * and ?, ! or - excludes" & vbLf &
        "  command <command line> [seconds]    run with cmd /c; killed after the timeout (default 10)" & vbLf &
        "  sql [pattern] [connection string]   wildcards to SQL, then try to open the connection" & vbLf &
        "  label <file> [server]               clean label data and print it with lpr (default localhost);" & vbLf &
        "                                      a .bmp file goes to a Datamax image load file instead" & vbLf &
        "                                      and an .ipl file is cleaned and printed through Intermec (tags kept as text)" & vbLf &
        "  collection <property> <operator> <value> <sort> <name=size>..." & vbLf &
        "                                      items filtered by Name or Size with a CompareOperator, then sorted (""Name desc"")" & vbLf &
        "  enum | file <path> | user           EnumUtil table, FileUtil.IsValidPath, UserUtil.GetUserName" & vbLf &
        "  techinfo [file]                     write the tech info report"

    ''' <summary>
    ''' Returns the process exit code. It is 0 when the job ran, 1 when one of the four caught
    ''' exception kinds ended it (its message is printed), and 2 when there is no job or an unknown
    ''' one (the usage is printed). Exceptions of any other kind leave Main unhandled.
    ''' </summary>
    Function Main(ByVal args() As String) As Integer
        If args.Length = 0 Then
            Console.WriteLine(Usage)
            Return 2
        End If
        ' Missing arguments become "", so each job tests for "" instead of checking args.Length,
        ' and it falls back to its default.
        Dim arg1 As String = If(args.Length > 1, args(1), "")
        Dim arg2 As String = If(args.Length > 2, args(2), "")
        Try
        ' The job name is matched without regard to case, so "DateCode" and "datecode" run the
        ' same job.
        Select Case args(0).ToLowerInvariant
            Case "datecode"
                Dim d As Date
                ' An empty argument or one that parses as an invariant-culture date (such as
                ' 2024-03-05) takes the round-trip branch. Any other text is read as a date code.
                ' d is only filled by TryParse, so the empty case sets it to today on the next
                ' line.
                If arg1 = "" OrElse Date.TryParse(arg1, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then
                    If arg1 = "" Then d = Today
                    For Each f As DateCodeFormatInfo.DateCodeFormat In {DateCodeFormatInfo.DateCodeFormat.Ixvofen, DateCodeFormatInfo.DateCodeFormat.Ixvofen1,
                                                                      DateCodeFormatInfo.DateCodeFormat.Ixvofen2, DateCodeFormatInfo.DateCodeFormat.GESydevan}
                        Dim code As String = DateCode.ToString(d, f)
                        ' Each code is parsed back with its own format, so the printed date shows
                        ' whether making and parsing agree for that format.
                        Console.WriteLine("{0,-10} {1,-6} parses back to {2:yyyy-MM-dd}", f, code, DateCode.ParseExact(code, f).Date)
                    Next
                Else
                    ' The format is not given here; it is taken from the parsed DateCode and
                    ' printed with its date.
                    Dim dc As DateCode = DateCode.Parse(arg1)
                    Console.WriteLine("{0}: {1} {2:yyyy-MM-dd}", arg1, dc.Format, dc.Date)
                End If
            Case "calendar"
                ' Text that is not a date raises a FormatException, which the Catch below turns
                ' into exit code 1.
                Dim d As Date = If(arg1 = "", Today, Date.Parse(arg1, Globalization.CultureInfo.InvariantCulture))
                Console.WriteLine("{0:yyyy-MM-dd}: ISO week {1}, ICG week {2}, ICG period {3}", d,
                                  CalendarUtil.GetISOWeek(d), CalendarUtil.GetICGWeek(d), CalendarUtil.GetICGPeriod(d))
            Case "filter"
                Console.WriteLine("'{0}' {1} '{2}'", arg1, If(StringFilter.IsMatch(arg1, arg2), "matches", "does not match"), arg2)
            Case "command"
                ' A timeout that is not a whole number makes CInt throw an InvalidCastException,
                ' which also gives exit code 1.
                Dim cmd As New DosCommand(arg1) With {.TimeoutSeconds = If(arg2 = "", 10, CInt(arg2)), .KillOnTimeout = True}
                Dim exitCode As Integer = cmd.Run()
                ' Standard output and standard error are written one after the other, not
                ' interleaved.
                Console.Write(cmd.StandardOutput & cmd.StandardError)
                Console.WriteLine("Exit code: " & exitCode)
            Case "collection"
                ' Filter by a property with a CompareOperator, then sort by keys such as "Name desc".
                Dim col As New Items
                ' Items start at the sixth argument, after property, operator, value and sort key.
                ' Each item is "name=size", split at the first "=". A token with no "=" keeps its
                ' whole text as the size, so CDbl fails with an InvalidCastException.
                For Each s As String In args.Skip(5)
                    col.Add(New Item With {.Name = s.Split("="c)(0), .Size = CDbl(s.Substring(s.IndexOf("="c) + 1))})
                Next
                ' The value stays Nothing when it is not given. Numeric text is turned into a
                ' Double so it is compared as a number with Size and not as text.
                Dim value As Object = args.ElementAtOrDefault(3)
                If IsNumeric(value) Then value = CDbl(value)
                ' Enum.Parse ignores case. An operator name that is not a CompareOperator raises
                ' an ArgumentException, which is caught below. The sort key may be Nothing when
                ' fewer than five arguments are given.
                For Each i As Item In col.Filter(arg1, [Enum].Parse(GetType(CompareOperator), arg2, True), value).Sort(args.ElementAtOrDefault(4))
                    Console.WriteLine("{0} = {1}", i.Name, i.Size)
                Next
            Case "sql"
                Console.WriteLine("LIKE pattern: " & SqlUtil.NormalizeWildcards(If(arg1 = "", "FRB*", arg1), SqlUtil.WildcardOption.Both))
                Console.WriteLine("Opening the connection (up to six tries, about 30 s)...")
                ' The Using block disposes the connection whether or not it opened.
                Using cnn As New SqlConnection(If(arg2 = "", "Server=localhost;Database=Brinebex;Integrated Security=true", arg2))
                    Console.WriteLine(If(SqlUtil.OpenSqlConnection(cnn), "Connection opened.", "No connection could be opened (no SQL Server here)."))
                End Using
            Case "label"
                ' A .bmp file is matched without regard to case and never read as text. The server
                ' argument plays no part in this branch; the message names the
                ' DatamaxPrinterServer setting instead.
                If arg1.EndsWith(".bmp", StringComparison.OrdinalIgnoreCase) Then
                    Printing.Datamax.GenerateImageLoadFile(arg1)
                    Console.WriteLine("Image load file " & Path.ChangeExtension(arg1, ".dpl") & " sent with lpr to the DatamaxPrinterServer setting.")
                    Return 0
                End If
                ' A missing or unreadable file raises an IOException, which gives exit code 1.
                Dim data As String = File.ReadAllText(arg1)
                If arg1.EndsWith(".ipl", StringComparison.OrdinalIgnoreCase) Then
                    ' The console shows the cleaned text, while PrintString is handed the data as
                    ' it was read.
                    Console.Write(Printing.Intermec.Clean(data))
                    Printing.Intermec.PrintString(data, If(arg2 = "", "localhost", arg2))
                    Console.WriteLine("Sent with lpr as Intermec data.")
                    Return 0
                End If
                ' SOH, STX and ESC are swapped for visible tags only in the console copy. The data
                ' sent on the next line still holds the raw characters.
                Console.WriteLine(Printing.Generic.Clean(data).Replace(ChrW(1), "<SOH>").Replace(ChrW(2), "<STX>").Replace(ChrW(27), "<ESC>"))
                Printing.Generic.PrintString(data, If(arg2 = "", "localhost", arg2))
                Console.WriteLine("Sent with lpr.")
            Case "enum"
                ' Each row of the table is read by its Name and Value columns.
                For Each row As DataRow In EnumUtil.ToTable(GetType(SqlUtil.WildcardOption)).Rows
                    Console.WriteLine("{0} = {1}", row("Name"), row("Value"))
                Next
            Case "file"
                Console.WriteLine("'{0}' is {1}a valid path", arg1, If(New FileUtil().IsValidPath(arg1), "", "not "))
            Case "user"
                ' Windows authentication, as in a program started by a signed-in user.
                AppDomain.CurrentDomain.SetPrincipalPolicy(Security.Principal.PrincipalPolicy.WindowsPrincipal)
                Console.WriteLine("User: " & UserUtil.GetUserName())
            Case "techinfo"
                ' The returned path is where the report was written, whether arg1 named it or not.
                ' The file is then read back so its content is printed.
                Dim fn As String = TechInfo.ToFile(arg1)
                Console.WriteLine(File.ReadAllText(fn))
                Console.WriteLine("Written to " & fn)
            Case Else
                Console.WriteLine(Usage)
                Return 2
        End Select
        Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is IOException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException
            Console.WriteLine("Error: " & ex.Message)
            Return 1
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' One entry of the collection job: its name and its size.
    ''' </summary>
    Private Class Item
        Public Property Name As String
        Public Property Size As Double
    End Class

    ''' <summary>The collection command's items, keyed by name.</summary>
    Private Class Items : Inherits KeyedCollection(Of String, Item)
        ''' <summary>
        ''' Any new collection the base class makes is again an Items, so it keeps the same key
        ''' rule.
        ''' </summary>
        Protected Overrides Function CreateNew() As KeyedCollection(Of String, Item)
            Return New Items
        End Function
        ''' <summary>
        ''' The name is the key, so each item in the collection is found by its name.
        ''' </summary>
        Protected Overrides Function GetKeyForItem(ByVal item As Item) As String
            Return item.Name
        End Function
    End Class

End Module
