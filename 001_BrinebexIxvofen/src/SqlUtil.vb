Imports System.Data.SqlClient
Imports NLog

''' <summary>
''' Common SQL-related functions.
''' </summary>
''' <remarks></remarks>
Public Class SqlUtil

    ''' <summary>
    ''' Options for normalizing wildcard characters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum WildcardOption
        ''' <summary>
        ''' No action.
        ''' </summary>
        ''' <remarks></remarks>
        Neither
        ''' <summary>
        ''' Prepend % if the wildcard is not used in the pattern.
        ''' </summary>
        ''' <remarks></remarks>
        Leading
        ''' <summary>
        ''' Append % if the wildcard is not used in the pattern.
        ''' </summary>
        ''' <remarks></remarks>
        Trailing
        ''' <summary>
        ''' Surround the pattern with % if the wildcard is not used in the pattern.
        ''' </summary>
        ''' <remarks></remarks>
        Both
    End Enum

    ''' <summary>
    ''' Normalizes wildcard characters: *?=&gt;%_
    ''' </summary>
    ''' <param name="pattern"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function NormalizeWildcards(ByVal pattern As String) As String
        ' With no style, the pattern is only translated and never padded.
        Return NormalizeWildcards(pattern, WildcardOption.Neither)
    End Function

    ''' <summary>
    ''' Normalizes wildcard characters: *?=&gt;%_
    ''' </summary>
    ''' <param name="pattern"></param>
    ''' <param name="style"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function NormalizeWildcards(ByVal pattern As String, _
    ByVal style As WildcardOption) As String
        Dim result As String
        result = pattern
        ' The * and ? are converted before the padding test, so a pattern that used either
        ' still counts as having a wildcard. With Both, "abc" becomes "%abc%" and "ab*"
        ' becomes "ab%".
        result = Replace(Replace(result, "*", "%"), "?", "_")

        If Not result Is Nothing AndAlso _
        result.Contains("%") = False AndAlso result.Contains("_") = False Then
            Select Case style
                Case WildcardOption.Leading
                    result = "%" & result
                Case WildcardOption.Trailing
                    result = result & "%"
                Case WildcardOption.Both
                    result = "%" & result & "%"
            End Select
        End If
        Return result
    End Function

    ''' <summary>
    ''' Messages run outermost first, one per line. The command text and its parameters follow
    ''' them.
    ''' </summary>
    Public Shared Function SqlExceptionText(ByVal cmd As SqlClient.SqlCommand, ByVal ex As Exception) As String
        Dim s As String
        s = ex.Message
        While Not ex.InnerException Is Nothing
            ex = ex.InnerException
            s &= vbCrLf & ex.Message
        End While
        s &= vbCrLf & CmdToString(cmd, vbCrLf)

        Return s
    End Function

    Public Shared Function CmdToString(ByVal cmd As SqlCommand, ByVal fmt As String) As Object
        Dim result As String = ""
        If cmd.CommandType = CommandType.StoredProcedure Then result &= "EXEC "
        result &= cmd.CommandText

        Dim pCount As Integer
        Dim p As SqlParameter

        For pCount = 0 To cmd.Parameters.Count - 1
            p = cmd.Parameters(pCount)
            result &= " @" & p.ParameterName & "='" & p.Value & "'"
            If pCount < cmd.Parameters.Count - 1 Then result &= ","
            If fmt = vbCrLf Then result &= fmt
        Next

        Return result
    End Function

    ''' <summary>
    ''' Accepts a list of values and returns the first value which is not null.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="args"></param>
    ''' <returns></returns>
    ''' <remarks>This is functionally the same as SQL server's COALESCE() function.</remarks>
    Public Shared Function Coalesce(ByVal value As Object, ByVal ParamArray args() As Object) As Object
        ' A Nothing value returns Nothing at once; only DBNull falls through to args. If every
        ' arg is Nothing or DBNull, the original DBNull is returned.
        If value Is Nothing Then Return Nothing
        If Not IsDBNull(value) Then Return value
        Dim v As Object
        For Each v In args
            If Not v Is Nothing AndAlso Not IsDBNull(v) Then Return v
        Next
        Return value
    End Function

    ''' <summary>
    ''' Ensures that a SqlConnection object is open and available for use.
    ''' </summary>
    ''' <param name="cnn">SqlConnection object to be opened.</param>
    ''' <returns>True if the connection is opened successfully; false if it could not be opened.</returns>
    ''' <remarks>If the SqlConnection object is already open, no action is taken.</remarks>
    Public Shared Function OpenSqlConnection(ByVal cnn As SqlConnection) As Boolean
        Dim result As Boolean = False
        ' The loop makes retryLimit + 1 = 6 attempts. Their connect timeouts are 1, 1, 2, 4, 8
        ' and 16 seconds, about 32 seconds at most in all.
        Dim retryLimit As Integer = 5
        Dim retryDelay As Integer = 1
        Dim tstart As DateTime = DateTime.Now
        Dim i As Integer

        If cnn Is Nothing Then Throw New ArgumentNullException("SqlConnection must be specified.")
        If String.IsNullOrEmpty(cnn.ConnectionString) Then Throw New ArgumentException("ConnectionString must be specified.")

        If cnn.State = ConnectionState.Open Then
            result = True
            Return result
        End If

        Dim ConnectionString As String = cnn.ConnectionString
        Dim seconds As Integer

        Try

            seconds = cnn.ConnectionTimeout

            For i = 0 To retryLimit
                ' Each attempt rewrites the connection's own ConnectionString, so on return it
                ' carries the last ConnectTimeout set here.
                Dim csb As New System.Data.SqlClient.SqlConnectionStringBuilder(cnn.ConnectionString)
                csb.ConnectTimeout = retryDelay
                cnn.ConnectionString = csb.ConnectionString

                Try
                    If i > 0 Then Console.WriteLine(String.Format("OpenSqlConnection: Retry {0} with timeout {1}: {2}", i, retryDelay, cnn.DataSource))
                    ' Open failures are swallowed; success is judged only by State afterwards.
                    cnn.Open()
                Catch ex As Exception
                End Try
                If cnn.State = ConnectionState.Open Then
                    result = True
                    Exit For
                End If
                ' 2 ^ i is a Double converted to Integer, and it sets the timeout for the next
                ' attempt.
                retryDelay = 2 ^ i
            Next

        Finally

        End Try
        ' The elapsed time covers all attempts.
        Console.WriteLine("OpenSqlConnection: {0}: {1}: {2} ms", If(result, "Connection opened", "Connection timed out"), cnn.DataSource, DateTime.Now.Subtract(tstart).TotalMilliseconds)

        Return result

    End Function

End Class
