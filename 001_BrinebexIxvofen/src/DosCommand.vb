' Runs a command line through cmd with /c in a hidden window and returns its exit code. Standard
' output and standard error can be drained by two background threads into fields, which the
' read-only properties expose after Run returns. Run must start the process before starting the
' threads, because the reader methods use the shared process field p. After waiting out the
' timeout, Run can kill the process tree before collecting the exit status.
Option Compare Text
Option Explicit On
Option Strict On

Imports System.Threading

Public Class DosCommand
    Private Shared Logger As NLog.Logger = NLog.LogManager.GetCurrentClassLogger()

    Private stdOut As String = ""
    Private stdErr As String = ""
    Private psi As ProcessStartInfo
    Private p As Process

    Public Property CommandText As String = ""

    Public Property CaptureStandardOutput As Boolean = True

    Public Property CaptureStandardError As Boolean = True

    Public Property TimeoutSeconds As Integer = 60

    Public Property KillOnTimeout As Boolean = False

    Public Sub New()
        ' Def. CTOR
    End Sub

    Public Sub New(ByVal commandText As String)
        Me.CommandText = commandText
    End Sub

    ''' <summary>
    ''' Used both to turn seconds into milliseconds and as the millisecond wait when joining the
    ''' reader threads.
    ''' </summary>
    Private Const DefaultTimeout As Integer = 1000

    Public Function Run() As Integer
        Return Run(Me.CommandText)
    End Function

    Public Function Run(ByVal commandText As String) As Integer

        psi = New ProcessStartInfo("cmd", "/c " & commandText)
        psi.UseShellExecute = False
        psi.CreateNoWindow = True
        psi.WindowStyle = ProcessWindowStyle.Hidden
        psi.RedirectStandardError = Me.CaptureStandardError
        psi.RedirectStandardOutput = Me.CaptureStandardOutput

        Dim t1 As New Thread(AddressOf ReadStdErr)
        Dim t2 As New Thread(AddressOf ReadStdOut)

        Dim hasExited As Boolean = False
        Dim retVal As Int32 = 0

        p = Process.Start(psi)

        Try
            If psi.RedirectStandardError Then t1.Start()
            If psi.RedirectStandardOutput Then t2.Start()

            ' The default of 60 seconds becomes 60000 ms. A negative value passes through
            ' unchanged, so -1 makes WaitForExit wait with no limit.
            Dim i As Integer =
                If(Me.TimeoutSeconds < 0, Me.TimeoutSeconds, Me.TimeoutSeconds * DefaultTimeout)

            If Not p.WaitForExit(i) Then
                Logger.Debug(String.Format("DosCommand timeout after {0} seconds running: {1}", Me.TimeoutSeconds, commandText))
                If Me.KillOnTimeout Then
                    Logger.Debug(String.Format("Attempting to kill process tree for pid {0}...", p.Id))
                    Brinebex.Ixvofen.ProcessTreeUtil.KillProcessTree(p.Id)
                End If
            End If

            hasExited = p.HasExited

            ' Each reader gets one more second to finish draining its stream before it is aborted.
            If psi.RedirectStandardError AndAlso Not t1.Join(DefaultTimeout) Then t1.Abort()
            If psi.RedirectStandardOutput AndAlso Not t2.Join(DefaultTimeout) Then t2.Abort()

            If p.HasExited Then
                retVal = p.ExitCode
            Else
                ' Returned when the process is still running after the wait and any kill attempt.
                retVal = 258
            End If

        Catch ex As Exception
            ' Exceptions are not rethrown. The message of each nested inner exception is logged in
            ' turn.
            Logger.Debug("DosCommand exception running: " & commandText)

            Logger.Debug(ex.Message)
            While ex.InnerException IsNot Nothing
                ex = ex.InnerException
                Logger.Debug(ex.Message)
            End While
        Finally
            p.Close()
        End Try

        Return retVal
    End Function

    Public ReadOnly Property StandardError As String
        Get
            Return stdErr
        End Get
    End Property

    Public ReadOnly Property StandardOutput As String
        Get
            Return stdOut
        End Get
    End Property

    ''' <summary>
    ''' Blocks on ReadToEnd until the child closes standard error.
    ''' </summary>
    Private Sub ReadStdErr()
        If p IsNot Nothing Then
            stdErr = p.StandardError.ReadToEnd
        End If
    End Sub

    Private Sub ReadStdOut()
        If p IsNot Nothing Then
            stdOut = p.StandardOutput.ReadToEnd
        End If
    End Sub
End Class
