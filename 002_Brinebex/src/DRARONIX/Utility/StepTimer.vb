Option Compare Text

Imports System.Text

Namespace DRARONIX.Utility
''' <summary>
''' Track the time taken to execute a component in an application - used for performance monitoring
''' </summary>
Public Class StepTimer
    ''' <summary>
    ''' A dictionary of all the steps in this component which have been tracked.
    ''' </summary>
    Private _Steps As New Generic.Dictionary(Of String, StepTimerEntry)

    ''' <summary>
    ''' End the current step and start recording a new step times with the given name
    ''' </summary>
    ''' <param name="name">The name of the Step being recorded</param>
    Public Sub AddStep(ByVal name As String)
        For Each stepTimer As StepTimerEntry In _Steps.Values
            If stepTimer.IsCurrent Then
                stepTimer.EndStep()
            End If
        Next
        ' Dictionary.Add throws ArgumentException for a name already used, so each step name can
        ' be added only once per timer. Earlier steps are ended first, so at most one step is
        ' current.
        _Steps.Add(name, New StepTimerEntry(name))
    End Sub

    ''' <summary>
    ''' Gets the Current StepTimer
    ''' </summary>
    Public ReadOnly Property CurrentStep() As StepTimerEntry
        Get
            For Each stepTimer As StepTimerEntry In _Steps.Values
                If stepTimer.IsCurrent Then
                    Return stepTimer
                End If
            Next
            ' Nothing before any step is added, or once the last step has been ended.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The total duration of the sum of all the tracked steps
    ''' </summary>
    Public ReadOnly Property Duration() As TimeSpan
        Get
            If _Steps.Count < 1 Then
                Return TimeSpan.Zero
            End If
            Dim result As TimeSpan = TimeSpan.Zero
            For Each stepTimer As StepTimerEntry In _Steps.Values
                ' This is the sum of the step durations, with the running step measured up to now.
                result += stepTimer.Duration
            Next
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Adds a counter and value, if the counter already exists then won't do anything
    ''' </summary>
    Public Sub AddCounter(ByVal name As String, ByVal value As Int32)
        ' CurrentStep is Nothing before the first AddStep, so a step must have been started. An
        ' existing counter keeps its first value.
        If Not Me.CurrentStep.Counters.ContainsKey(name) Then
            Me.CurrentStep.Counters.Add(name, value)
        End If
    End Sub

    ''' <summary>
    ''' Updates the counter by the increment, or creates a new counter with the value of increment if it doesn't exist
    ''' </summary>
    Public Sub UpdateCounter(ByVal name As String, ByVal increment As Int32)
        ' Like AddCounter, this needs a current step. A negative increment lowers the count.
        If Not Me.CurrentStep.Counters.ContainsKey(name) Then
            Me.CurrentStep.Counters.Add(name, increment)
        Else
            Me.CurrentStep.Counters(name) += increment
        End If
    End Sub

    ''' <summary>
    ''' By default if the ToString method is called with no parameter just list the steps
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.ToString("")
    End Function

    Public Overloads Function ToString(ByVal format As String) As String
        Return Me.ToString(format, Nothing)
    End Function

    Public Overloads Function ToString(ByVal format As String, ByVal fp As System.IFormatProvider) As String
        Dim result As New StringBuilder()
        For Each stepTimer As StepTimerEntry In _Steps.Values
            If result.Length > 0 Then
                result.Append("; ")
            End If
            result.Append(stepTimer.ToString(format, fp))
        Next
        ' String.StartsWith is case-sensitive here, as Option Compare Text does not apply to it,
        ' so only a format starting with an upper-case T appends the total, e.g. "A: 10 ms; B: 5
        ' ms; Total: 15 ms".
        If format.StartsWith("T") Then
            If result.Length > 0 Then
                result.Append("; ")
            End If
            result.Append("Total: ")
            result.Append(Me.Duration.TotalMilliseconds)
            result.Append(" ms")
        End If
        Return result.ToString()
    End Function

    ''' <summary>
    ''' Class used to record a step duration
    ''' </summary>
    Public Class StepTimerEntry
        Private _StepName As String
        Private _StartTime As DateTime
        Private _EndTime As DateTime = DateTime.MinValue
        ''' <summary>
        ''' A dictionary object containing name/value pairs representing any counters defined for this step
        ''' </summary>
        Public Counters As New Generic.Dictionary(Of String, Int32)

        Friend Sub New(ByVal name As String)
            Me._StepName = name
            Me._StartTime = Now
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return Me._StepName
            End Get
        End Property

        Public ReadOnly Property IsCurrent() As Boolean
            Get
                ' DateTime.MinValue marks a step that has not been ended; EndStep replaces it with
                ' the end time.
                Return (Me._EndTime = DateTime.MinValue)
            End Get
        End Property

        Public ReadOnly Property Duration() As TimeSpan
            Get
                If Me.IsCurrent() Then
                    ' A running step reports the time up to now, so its value grows on each read.
                    Return Now - _StartTime
                Else
                    Return _EndTime - _StartTime
                End If
            End Get
        End Property

        Public Sub EndStep()
            Me._EndTime = Now
        End Sub

        Public Overrides Function ToString() As String
            Return Me.ToString("", Nothing)
        End Function

        Public Overloads Function ToString(ByVal format As String, ByVal fp As System.IFormatProvider) As String
            Dim result As New StringBuilder()
            result.Append(Me.Name)
            result.Append(": ")
            result.Append(Me.Duration.TotalMilliseconds)
            result.Append(" ms")
            If Me.Counters.Count > 0 Then
                result.Append(" (")
                For Each key As String In Me.Counters.Keys
                    ' The opening bracket is appended just before this loop, so a last character
                    ' of "(" marks the first counter and no separator is written, giving e.g.
                    ' "Load: 12 ms (rows=3, files=1)".
                    If result(result.Length - 1) <> "(" Then
                        result.Append(", ")
                    End If
                    result.Append(key)
                    result.Append("=")
                    result.Append(Me.Counters(key))
                Next
                result.Append(")")
            End If
            Return result.ToString()
        End Function
    End Class
End Class
End Namespace
