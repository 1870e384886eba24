''' <summary>Ends a process together with every process it started, children first.</summary>
Public Class ProcessTreeUtil

    ''' <summary>
    ''' Children are found and ended before the parent, depth first, so each parent id still names
    ''' its own children while they are being collected.
    ''' </summary>
    Public Shared Sub KillProcessTree(ByVal pid As Integer)
        For Each childId As Integer In GetChildProcessIds(pid)
            KillProcessTree(childId)
        Next
        Try
            ' An InvalidOperationException from Kill, raised when the process exits after it was
            ' found, is ignored just like the ArgumentException.
            Process.GetProcessById(pid).Kill()
        Catch ex As ArgumentException
            ' The process has already exited.
        Catch ex As InvalidOperationException
        End Try
    End Sub

    Private Shared Function GetChildProcessIds(ByVal pid As Integer) As List(Of Integer)
        Dim children As New List(Of Integer)
        ' A /proc directory selects the Linux path; otherwise WMI is queried for the processes
        ' whose ParentProcessID is pid.
        If IO.Directory.Exists("/proc") Then
            ' /proc/<pid>/stat: "pid (name) state ppid ..."; the name may hold spaces, so read after the last ')'.
            For Each dir As String In IO.Directory.GetDirectories("/proc")
                Dim childId As Integer
                If Not Integer.TryParse(IO.Path.GetFileName(dir), childId) Then Continue For
                Try
                    Dim stat As String = IO.File.ReadAllText(IO.Path.Combine(dir, "stat"))
                    ' Skipping ") " leaves the state and then the parent id, so "42 (a b) S 7 ..."
                    ' gives fields(1) = "7".
                    Dim fields() As String = stat.Substring(stat.LastIndexOf(")"c) + 2).Split(" "c)
                    If CInt(fields(1)) = pid Then children.Add(childId)
                Catch ex As IO.IOException
                Catch ex As UnauthorizedAccessException
                End Try
            Next
        Else
            Using searcher As New Management.ManagementObjectSearcher("Select ProcessID From Win32_Process Where ParentProcessID=" & pid)
                For Each mo As Management.ManagementObject In searcher.Get()
                    children.Add(CInt(mo("ProcessID")))
                Next
            End Using
        End If
        Return children
    End Function

End Class
