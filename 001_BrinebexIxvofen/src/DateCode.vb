''' <summary>
''' Pairs a date with the format it was created or parsed with; every text conversion goes through
''' the shared DateCodeFormatInfo above, so changing that instance affects all DateCode instances.
''' </summary>
Public Class DateCode

    '<summary>Gets/sets the universal DateCodeFormatInfo.</summary>
    Public Shared DateCodeFormatInfo As New DateCodeFormatInfo

    Property [Date]() As DateTime
        Get
            Return _Date
        End Get

        Set(ByVal Value As DateTime)
            _Date = Value
        End Set
    End Property
    Private _Date As DateTime

    ''' <summary>
    ''' Although typed Object, the value is stored in an enum field, so it is converted to
    ''' DateCodeFormat on assignment and read back as that enum.
    ''' </summary>
    Property Format() As Object 'Original format
        Get
            Return _Format
        End Get

        Set(ByVal Value As Object)
            _Format = Value
        End Set
    End Property
    Private _Format As DateCodeFormatInfo.DateCodeFormat = DateCodeFormatInfo.DateCodeFormat.Ixvofen

    Property OriginalText() As String

        Get
            Return _OriginalText
        End Get

        Protected Set(ByVal Value As String)

            _OriginalText = Value

        End Set
    End Property

    Private _OriginalText As String = ""

    '<summary>Gets just the year of ISO week that the date falls on.</summary>
    Public ReadOnly Property IsoYear() As Integer
        Get
            ' GetISOWeek returns yyyyww, so the first four characters are the year, converted
            ' implicitly to Integer; e.g. 201401 gives 2014.
            Return Left(CalendarUtil.GetISOWeek([Date]).ToString(), 4)
        End Get
    End Property

    '<summary>Gets just the week of ISO year that the date falls on.</summary>
    Public ReadOnly Property IsoWeek() As Integer
        Get
            ' The last two characters of yyyyww are the week; e.g. 201401 gives "01", which
            ' becomes 1.
            Return Right(CalendarUtil.GetISOWeek([Date]).ToString(), 2)
        End Get
    End Property

    '<summary>Creates a dateCode from today's date.</summary>
    Public Sub New()
        Me.New(DateCodeFormatInfo.DateCodeFormat.Ixvofen)
    End Sub

    '<summary>Creates a dateCode from the supplied date.</summary>
    Public Sub New(ByVal [date] As Date)
        Me.New([date], DateCodeFormatInfo.DateCodeFormat.Ixvofen)
    End Sub

    '<summary>Creates a dateCode from today's date.</summary>
    Public Sub New(ByVal format As DateCodeFormatInfo.DateCodeFormat)
        Me.New(Today, format)
    End Sub

    '<summary>Creates a dateCode from the supplied date.</summary>
    Public Sub New(ByVal [date] As Date, ByVal format As DateCodeFormatInfo.DateCodeFormat)
        Me.[Date] = [date]
        Me.Format = format
    End Sub

    '<summary>Creates a dateCode by parsing the given string.  This constructor attempts to infer the
    '         format of the supplied date code.</summary>
    Private Sub New(ByVal dateCode As String)

        Me.New(dateCode, DateCodeFormatInfo.DateCodeFormat.Unknown)
        Me.OriginalText = dateCode

    End Sub

    '<summary>Creates a dateCode by parsing the given string using the expected format.</summary>
    Private Sub New(ByVal dateCode As String, ByVal format As DateCodeFormatInfo.DateCodeFormat)
        ' Unknown is never parsed directly; a format is inferred from the text first.
        If format = DateCodeFormatInfo.DateCodeFormat.Unknown Then
            format = DateCodeFormatInfo.InferFormat(dateCode)
        End If

        ' Throws ArgumentException out of the constructor when the text does not match, so no
        ' half-built instance is returned.
        Dim parsedDateCode = ParseExact(dateCode, format)
        Me.[Date] = parsedDateCode.[Date]
        Me.Format = parsedDateCode.Format
        Me.OriginalText = dateCode
    End Sub

    '<summary>Generates a date code according to this.Format.</summary>
    Public Overloads Function ToString() As String
        ' The enum member name, e.g. "Ixvofen", is the custom specifier that DateCodeFormatInfo
        ' interprets.
        Return Me.ToString(Format.ToString())
    End Function

    '<summary>Generates a date code according to the supplied specifier.</summary>
    Public Overloads Function ToString(ByVal format As String) As String
        ' The specifier is spliced into a composite format string, so it must not contain braces,
        ' or String.Format throws FormatException.
        Return String.Format(DateCodeFormatInfo, "{0:" & format & "}", Me.[Date])
    End Function

    '<summary>Tries to infer the date code format from the supplied string.
    '         Throws an ArgumentException if the date code can't be inferred.</summary>
    Public Shared Function Parse(ByVal dateCode As String) As DateCode
        ' An empty array, not Nothing, selects the default format list in ParseExact.
        Return ParseExact(dateCode, New DateCodeFormatInfo.DateCodeFormat() {})
    End Function

    '<summary>Converts the given string into a DateCode using the specified DateCodeFormat.
    '         Throws an ArgumentException if the date code is invalid.</summary>
    Public Shared Function ParseExact(ByVal dateCode As String, _
                               ByVal expectedFormat As DateCodeFormatInfo.DateCodeFormat) As DateCode

        Return ParseExact(dateCode, {expectedFormat})

    End Function

    '<summary>Converts the given string into a DateCode using the specified DateCodeFormats.
    '         Throws an ArgumentException if the date code does not match any of the expected formats.</summary>
    Public Shared Function ParseExact(ByVal dateCode As String, _
                               ByVal expectedFormats As DateCodeFormatInfo.DateCodeFormat()) As DateCode

        ' A Nothing array throws NullReferenceException here. The default order matters: the first
        ' format that parses wins, so a code readable by several formats is reported as GESydevan
        ' before either Ixvofen form.
        If expectedFormats.Length = 0 Then
            expectedFormats = {DateCodeFormatInfo.DateCodeFormat.GESydevan, DateCodeFormatInfo.DateCodeFormat.Ixvofen2, DateCodeFormatInfo.DateCodeFormat.Ixvofen1}
        End If

        For Each fmt As DateCodeFormatInfo.DateCodeFormat In expectedFormats
            ' Every failure, including the invalid-format ArgumentException below, is caught, so
            ' the loop moves on to the next format. Only the final throw reaches the caller.
            Try
                Select Case fmt
                    Case DateCodeFormatInfo.DateCodeFormat.GESydevan
                        Dim res = DateCodeFormatInfo.ParseGeSydevanDateCode(dateCode)

                        Return New DateCode(res, fmt)
                    ' Both formats read the text the same way, but the result keeps the format
                    ' that was requested.
                    Case DateCodeFormatInfo.DateCodeFormat.Ixvofen, _
                            DateCodeFormatInfo.DateCodeFormat.Ixvofen2

                        Dim res = DateCodeFormatInfo.ParseIxvofenDateCode(dateCode, 2)

                        Return New DateCode(res, fmt)

                    Case DateCodeFormatInfo.DateCodeFormat.Ixvofen1
                        Dim res = DateCodeFormatInfo.ParseIxvofenDateCode(dateCode, 1)

                        Return New DateCode(res, fmt)

                    Case Else
                        Throw New ArgumentException("Invalid format: " & fmt.ToString(), "expectedFormats")
                End Select
            Catch ex As Exception
            End Try
        Next
        Throw New ArgumentException("Date Code '" & dateCode & "' does not match any of the expected formats.")
    End Function

    ''' <summary>
    ''' Returns False instead of throwing; on failure the ByRef argument keeps whatever value it
    ''' had.
    ''' </summary>
    Public Shared Function TryParse(ByVal input As String, ByRef dateCode As DateCode) As Boolean
        Try
            dateCode = DateCode.Parse(input)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function TryParseExact(ByVal input As String, _
                                  ByVal expectedFormat As DateCodeFormatInfo.DateCodeFormat, _
                                  ByRef dateCode As DateCode) As Boolean

        Try
            dateCode = ParseExact(input, {expectedFormat})
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function TryParseExact(ByVal input As String, _
                                  ByVal expectedFormats As DateCodeFormatInfo.DateCodeFormat(), _
                                  ByRef dateCode As DateCode) As Boolean

        Try
            dateCode = ParseExact(input, expectedFormats)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '<summary>Returns a string of today's date code.</summary>
    Public Shared Overloads Function ToString(ByVal format As DateCodeFormatInfo.DateCodeFormat) As String
        Return ToString(Today, format)
    End Function

    '<summary>Returns a string of the specified date's default date code.</summary>
    Public Shared Overloads Function ToString(ByVal [date] As Date) As String
        Return ToString([date], DateCodeFormatInfo.DateCodeFormat.Ixvofen)
    End Function

    '<summary>Returns a string of the specified date's date code.</summary>
    Public Shared Overloads Function ToString(ByVal [date] As Date, ByVal format As DateCodeFormatInfo.DateCodeFormat) As String
        Return ToString([date], format.ToString())
    End Function

    '<summary>Generates a date code from the given date according to the supplied specifier.</summary>
    Public Shared Overloads Function ToString(ByVal [date] As Date, ByVal format As String) As String
        ' The same brace rule applies to the specifier here.
        Return String.Format(DateCodeFormatInfo, "{0:" & format & "}", [date])
    End Function
End Class
