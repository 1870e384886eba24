Imports Brinebex.Ixvofen

Public Class DateCodeTests

    <Fact>
    Public Sub WeekCodeRoundTrips()
        ' A mid-week day gives the two-digit year and ISO week, and parsing that code returns the
        ' week's Monday.
        Dim code As String = DateCode.ToString(New Date(2014, 1, 8), DateCodeFormatInfo.DateCodeFormat.Ixvofen2)
        Assert.Equal("1402", code)
        Assert.Equal(New Date(2014, 1, 6), DateCode.ParseExact(code, DateCodeFormatInfo.DateCodeFormat.Ixvofen2).Date)
    End Sub

End Class
