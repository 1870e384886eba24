''' <summary>
''' Week numbers are returned as yyyyww integers, e.g. 201401 for week 1 of 2014. The year is the
''' week-year, which can differ from the calendar year near 1 January.
''' </summary>
Public Class CalendarUtil

    'param: date Value to get the week for
    'The correct week number.
    '201401 indicates the first week of 2014
    Public Shared Function GetICGWeek(ByVal [date] As Date) As Integer

        ' * Returns ICG week.
        ' *
        ' * A week is defined as 7 calendar days starting with Saturday and ending
        ' * on Friday. Week one (1) is the week that contains the first Thursday
        ' * in the year. There is no week zero (0).
        '
        Dim doy As Integer

        ' ICG weeks are identified by a year number and the week number
        Dim year_ As Integer, week As Integer

        ' find DayOfWeek for current date
        ' day number 0 (zero) = Saturday
        Dim dow As Integer = CType([date].DayOfWeek + 8, Integer) Mod 7
        ' dow counts from Saturday (Saturday=0, Friday=6), so adding 5 - dow lands on the Thursday
        ' of the same Saturday-to-Friday week. That Thursday's year owns the week.
        Dim ys As Date = [date].AddDays((5 - dow))

        year_ = ys.Year

        Dim tempDt = New Date(year_, 1, 1)
        ' Measured from 1 January of the week-year. It is negative for late-December dates that
        ' belong to the next year and runs past 364 for early-January dates that belong to the
        ' previous year.
        doy = ([date].Date.Subtract(tempDt)).Days

        ' "/" yields a Double that always lies strictly between k+0.5 and k+1.5, so rounding on
        ' assignment gives week k+1 without a tie. For example, Thursday 2 Jan 2014 has doy 1 and
        ' dow 5, giving 5/7, which rounds to week 1.
        week = (doy - dow + 9) / 7

        Return 100 * year_ + week
    End Function

    'param: date Value to get the week for
    'The correct week number
    Public Shared Function GetISOWeek(ByVal [date] As Date) As Integer

        ' * Returns ISO 8601 week. 
        ' * 
        ' * A week is defined as 7 calendar days starting with Monday and ending
        ' * on Sunday. Week one (1) is the week that contains the first Thursday
        ' * in the year. Each Monday starts a new week. There is no week zero (0).
        '
        Dim doy As Integer

        ' ISO weeks are identified by a year numbering system which allows its
        ' weeks to align with the calendar months to a certain degree.
        Dim year_ As Integer, week As Integer

        ' find DayOfWeek for current date
        ' day number 0 (zero) = Monday
        Dim dow As Integer = CType([date].DayOfWeek + 6, Integer) Mod 7
        ' dow counts from Monday (Monday=0), so this Thursday decides the ISO year. For example,
        ' Monday 30 Dec 2013 maps to Thursday 2 Jan 2014, giving doy -2 and (-2+7)/7, which rounds
        ' to week 1, i.e. 201401.
        Dim ys As Date = [date].AddDays((3 - dow))

        year_ = ys.Year

        Dim tempDt = New Date(year_, 1, 1)
        doy = ([date].Date.Subtract(tempDt)).Days

        ' Week Number Calculation
        week = (doy - dow + 7) / 7

        ' IsoYear and IsoWeek split this value by character position, so it must keep the
        ' four-digit-year yyyyww shape.
        Return 100 * year_ + week

    End Function 'GetISOWeek

    ''' <summary>
    ''' Maps an ICG week to a yyyypp period using a 4-4-5 week pattern per quarter. Weeks 48 to 53
    ''' all fall in period 12.
    ''' </summary>
    Public Shared Function GetICGPeriod(ByVal [date] As Date) As Integer

        Dim YearWeek As Integer
        Dim Year As Integer
        Dim Week As Integer
        Dim Period As Integer

        YearWeek = CalendarUtil.GetICGWeek([date])
        Year = Int(YearWeek / 100)
        ' 100*Year is a multiple of Year, so the remainder is the week whenever the week is below
        ' the year; e.g. 201401 Mod 2014 = 1.
        Week = YearWeek Mod Year

        Select Case Week
            Case 1, 2, 3, 4
                Period = 1
            Case 5, 6, 7, 8
                Period = 2
            Case 9, 10, 11, 12, 13
                Period = 3
            Case 14, 15, 16, 17
                Period = 4
            Case 18, 19, 20, 21
                Period = 5
            Case 22, 23, 24, 25, 26
                Period = 6
            Case 27, 28, 29, 30
                Period = 7
            Case 31, 32, 33, 34
                Period = 8
            Case 35, 36, 37, 38, 39
                Period = 9
            Case 40, 41, 42, 43
                Period = 10
            Case 44, 45, 46, 47
                Period = 11
            Case 48, 49, 50, 51, 52, 53
                Period = 12
            Case Else
                Throw New ArgumentOutOfRangeException(String.Format("Week number {0} invalid in date {1}.", Week, [date]))
        End Select

        ' For example, week 13 of 2014 gives 201403.
        Return Year * 100 + Period

    End Function

End Class
