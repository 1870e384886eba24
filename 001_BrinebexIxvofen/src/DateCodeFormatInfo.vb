Option Compare Text

''' <summary>
''' Formats and parses date codes. The custom specifier is the name of a DateCodeFormat member:
''' Ixvofen and Ixvofen2 give the ISO week-year's last two digits and the ISO week (yyww),
''' Ixvofen1 the last digit of the week-year and the week (yww), GESydevan the last two digits of
''' the year, a month letter A (January) to L (December) and the day (yyMdd).
''' </summary>
Public Class DateCodeFormatInfo
    Implements IFormatProvider, ICustomFormatter

    Public Enum DateCodeFormat
        Unknown
        Ixvofen
        Ixvofen1
        Ixvofen2
        GESydevan
    End Enum

    Private Const MonthLetters As String = "ABCDEFGHIJKL"

    Public Function GetFormat(ByVal formatType As Type) As Object Implements IFormatProvider.GetFormat
        If formatType Is GetType(ICustomFormatter) Then Return Me
        Return Nothing
    End Function

    Public Function Format(ByVal fmt As String, ByVal arg As Object, ByVal formatProvider As IFormatProvider) As String Implements ICustomFormatter.Format
        If TypeOf arg Is Date Then
            Dim d As Date = CDate(arg)
            Dim isoWeek As Integer = CalendarUtil.GetISOWeek(d)
            Select Case fmt
                Case "Ixvofen", "Ixvofen2"
                    Return (isoWeek Mod 10000).ToString("0000")
                Case "Ixvofen1"
                    Return (isoWeek Mod 1000).ToString("000")
                Case "GESydevan"
                    Return (d.Year Mod 100).ToString("00") & MonthLetters.Chars(d.Month - 1) & d.Day.ToString("00")
            End Select
        End If
        If TypeOf arg Is IFormattable Then Return DirectCast(arg, IFormattable).ToString(fmt, Globalization.CultureInfo.CurrentCulture)
        If arg Is Nothing Then Return String.Empty
        Return arg.ToString()
    End Function

    ''' <summary>Infers the format from the shape of the text; throws ArgumentException where none fits.</summary>
    Public Shared Function InferFormat(ByVal dateCode As String) As DateCodeFormat
        If dateCode Like "##[A-L]##" Then Return DateCodeFormat.GESydevan
        If dateCode Like "####" Then Return DateCodeFormat.Ixvofen2
        If dateCode Like "###" Then Return DateCodeFormat.Ixvofen1
        Throw New ArgumentException("The format of date code '" & dateCode & "' can't be inferred.", "dateCode")
    End Function

    ''' <summary>Parses yyMdd; throws ArgumentException where the text doesn't fit.</summary>
    Public Shared Function ParseGeSydevanDateCode(ByVal dateCode As String) As Date
        If dateCode Is Nothing OrElse Not dateCode Like "##[A-L]##" Then
            Throw New ArgumentException("'" & dateCode & "' is not a GESydevan date code.", "dateCode")
        End If
        Dim year As Integer = ResolveYear(CInt(dateCode.Substring(0, 2)), 2)
        Dim month As Integer = MonthLetters.IndexOf(Char.ToUpperInvariant(dateCode.Chars(2))) + 1
        Dim day As Integer = CInt(dateCode.Substring(3, 2))
        If day < 1 OrElse day > Date.DaysInMonth(year, month) Then
            Throw New ArgumentException("'" & dateCode & "' has no such day.", "dateCode")
        End If
        Return New Date(year, month, day)
    End Function

    ''' <summary>Parses a week code with yearDigits digits of the ISO week-year and two of the week,
    ''' giving the Monday of that week; throws ArgumentException where the text doesn't fit.</summary>
    Public Shared Function ParseIxvofenDateCode(ByVal dateCode As String, ByVal yearDigits As Integer) As Date
        If dateCode Is Nothing OrElse dateCode.Length <> yearDigits + 2 OrElse Not dateCode Like New String("#"c, yearDigits + 2) Then
            Throw New ArgumentException("'" & dateCode & "' is not a week code of " & yearDigits & " year digit(s).", "dateCode")
        End If
        Dim year As Integer = ResolveYear(CInt(dateCode.Substring(0, yearDigits)), yearDigits)
        Dim week As Integer = CInt(dateCode.Substring(yearDigits, 2))
        ' Monday of ISO week 1 is the Monday on or before 4 January.
        Dim jan4 As New Date(year, 1, 4)
        Dim monday As Date = jan4.AddDays(-((CInt(jan4.DayOfWeek) + 6) Mod 7)).AddDays(7 * (week - 1))
        If week < 1 OrElse CalendarUtil.GetISOWeek(monday) <> year * 100 + week Then
            Throw New ArgumentException("'" & dateCode & "' has no such week.", "dateCode")
        End If
        Return monday
    End Function

    ' The latest year, not after this one, whose last digits are these.
    Private Shared Function ResolveYear(ByVal lastDigits As Integer, ByVal digits As Integer) As Integer
        Dim modulus As Integer = CInt(10 ^ digits)
        Dim year As Integer = Today.Year - Today.Year Mod modulus + lastDigits
        If year > Today.Year Then year -= modulus
        Return year
    End Function

End Class
