Option Compare Text
Imports System.Text.RegularExpressions

Public Class StringFilter
    ''' <summary>
    ''' Determines whether or not a string matches a filter specification.
    ''' </summary>
    ''' <param name="input">String to be tested</param>
    ''' <param name="filter">Filter specification</param>
    ''' <returns>True if <paramref name="input"/> mathces the <paramref name="filter"/>; false otherwise.</returns>
    ''' <remarks>Multiple filters may be provided by separating them with commas.
    ''' Wildcards may be used.
    ''' A leading ! or - excludes matches to the filter.</remarks>
    Public Shared Function IsMatch(ByVal input As String, ByVal filter As String) As Boolean
        ' Filters apply left to right. An included match sets the result true but scanning
        ' continues, and the first exclusion that matches returns false at once, even after an
        ' earlier include matched.
        Dim result As Boolean = False
        Dim bExclusive As Boolean

        ' A null or empty filter is treated as the single pattern "*".
        If String.IsNullOrEmpty(filter) Then
            filter = "*"
        End If

        Dim filters() As String = filter.Split(",")

        ' when the first filter is an exclusion, everything else matches by default
        If filters.Length > 0 Then
            If Left(filters(0), 1) = "-" OrElse Left(filters(0), 1) = "!" Then
                result = True
            End If
        End If

        For Each f As String In filters
            f = Trim(f)
            ' Len(f) converts to Boolean, so blank entries, such as those from ",," or a
            ' trailing comma, are skipped.
            If Len(f) Then
                bExclusive = False
                If Left(f, 1) = "-" OrElse Left(f, 1) = "!" Then
                    bExclusive = True
                    f = Mid(f, 2)
                End If

                If Wildcard.IsMatch(input, f, RegexOptions.IgnoreCase) Then
                    If bExclusive Then
                        result = False
                        Exit For
                    Else
                        result = True
                    End If
                Else
                    If bExclusive Then
                        ' keep checking
                    Else
                        ' keep checking in case an exclusion follows
                    End If
                End If
            End If
        Next

        Return result
    End Function

End Class
