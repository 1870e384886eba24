' Evaluates infix text expressions of numbers, quoted strings, named variables and bracketed
' sub-expressions, strictly left to right with no operator precedence. EvaluateInternal takes one
' operand with GetOperand, then repeatedly an operator with GetOperator and a further operand,
' handing each pair to Compute for arithmetic or concatenation or to Compare for comparisons, and
' recursing for parentheses and formula values. Variable values come from ValueObtaining handlers,
' and each step is reported through the Trace event. With Option Compare Text, string equality,
' ordering and Select Case matching in this file ignore letter case.
Option Compare Text
Option Explicit On

Public Class ExpressionEvaluator
    ''' <summary>
    ''' Raised before a variable lookup; the handler supplies the value by setting VariableValue on
    ''' the arguments.
    ''' </summary>
    Public Delegate Sub ValueObtainingEventHandler(ByVal sender As Object, ByVal e As ValueObtainingEventArgs)
    Public Delegate Sub ValueObtainedEventHandler(ByVal sender As Object, ByVal e As ValueObtainedEventArgs)
    Public Delegate Sub TraceEventHandler(ByVal sender As Object, ByVal e As TraceEventArgs)
    Public Interface IDataProvider
        Function GetData(ByVal key As Object) As Object
        Function GetData(ByVal key As Object, ByVal context As Object) As Object
    End Interface
    ''' <summary>
    ''' Handlers fill VariableValue; setting Cancel makes OnValueObtaining return Nothing, which the
    ''' evaluator then reports as a missing operand.
    ''' </summary>
    Public Class ValueObtainingEventArgs
        Inherits EventArgs
        Public VariableName As String
        Public VariableValue As Object = Nothing
        Public Context As Object = Nothing
        Public Cancel As Boolean = False
        Public Sub New(ByVal variableName As String, ByVal context As Object)
            Me.VariableName = variableName
            Me.Context = context
        End Sub
    End Class
    Public Class ValueObtainedEventArgs
        Inherits EventArgs
        Public VariableName As String
        Public VariableValue As Object
        Public Sub New(ByVal variableName As String, ByVal variableValue As Object)
            Me.VariableName = variableName
            Me.VariableValue = variableValue
        End Sub
    End Class
    Public Class TraceEventArgs
        Inherits EventArgs
        Public Message As String
        Public Sub New(ByVal message As String)
            Me.Message = message
        End Sub
    End Class

    Public Class IniFileDataProvider
        Implements IDataProvider
        Dim _iniFile As IniFile
        Public Sub New(ByVal filename As String)
            _iniFile = New IniFile(filename)
        End Sub
        ''' <summary>
        ''' Forwards to the two-argument overload with a Nothing context.
        ''' </summary>
        Public Function GetData(ByVal key As Object) As Object Implements IDataProvider.GetData
            Return GetData(key, Nothing)
        End Function
        Public Function GetData(ByVal key As Object, ByVal context As Object) As Object Implements IDataProvider.GetData
            ' Passes the context as the first argument and the key as the second, with Nothing as
            ' the default value.
            Return _iniFile.GetString(CStr(context), CStr(key), Nothing)
        End Function
    End Class

    ''' <summary>
    ''' Cached text and outcome; _Result stays Nothing when evaluation fails, so Result retries on
    ''' the next read.
    ''' </summary>
    Private _Expression As String = ""
    Private _Result As Object = Nothing
    Public Property Expression() As String
        Get
            If _Expression Is Nothing Then _Expression = ""
            Return _Expression
        End Get
        Set(ByVal Value As String)
            ' Because of Option Compare Text, a new value differing only in letter case counts as
            ' unchanged and triggers no re-evaluation.
            If Not (Value = _Expression) Then
                _Expression = Value
                _Result = EvaluateInternal(_Expression)
            End If
        End Set
    End Property
    Public ReadOnly Property Result() As Object
        Get
            ' A failed evaluation also yields Nothing, so each read of Result re-runs the
            ' evaluation until it succeeds.
            If _Result Is Nothing Then
                _Result = EvaluateInternal(Me.Expression)
            End If
            Return _Result
        End Get
    End Property
    Private _Context As Object
    ''' <summary>
    ''' Passed to ValueObtaining handlers for bare variable names; bracketed lookups pass Nothing
    ''' instead.
    ''' </summary>
    Public Property Context() As Object
        Get
            Return _Context
        End Get
        Set(ByVal Value As Object)
            _Context = Value
        End Set
    End Property

    ''' <summary>
    ''' Uses a fresh instance with no context and no event handlers attached.
    ''' </summary>
    Public Shared Function Evaluate(ByVal expression As String) As Object
        Dim Ev As New ExpressionEvaluator()
        Ev.Expression = expression
        Return Ev.Result
    End Function
    Public Event ValueObtaining As ValueObtainingEventHandler
    Public Event ValueObtained As ValueObtainedEventHandler
    Public Event Trace As TraceEventHandler
    ''' <summary>
    ''' Raises ValueObtaining so a handler can supply the variable's value, then announces it
    ''' through ValueObtained and returns it as text for GetOperand to inspect.
    ''' </summary>
    Protected Overridable Function OnValueObtaining(ByVal variableName As String, ByVal context As Object) As Object
        Dim E As New ValueObtainingEventArgs(variableName, context)
        OnTrace("Obtaining value for: " + variableName)
        RaiseEvent ValueObtaining(Me, E)
        If E.Cancel Then
            Return Nothing
        End If
        OnValueObtained(variableName, E.VariableValue)
        Return E.VariableValue.ToString()
    End Function
    Protected Overridable Sub OnValueObtained(ByVal variableName As String, ByVal variableValue As Object)
        Dim E As New ValueObtainedEventArgs(variableName, variableValue)
        OnTrace("Obtained value for: " + variableName + " = " & If(variableValue IsNot Nothing, variableValue, "Nothing"))
        RaiseEvent ValueObtained(Me, E)
    End Sub
    Protected Overridable Sub OnTrace(ByVal message As String)
        RaiseEvent Trace(Me, New TraceEventArgs(message))
    End Sub
    ''' <summary>
    ''' Applies one arithmetic or concatenation operator to two operands, each taken as a Double
    ''' directly or parsed from text, first in the current culture and then invariantly.
    ''' </summary>
    Private Function Compute(ByVal operand1 As Object, ByVal [operator] As String, ByVal operand2 As Object) As Object
        Dim Number1 As Double
        Dim Number2 As Double
        Dim Outcome As Object = Nothing
        Try
            If TypeOf operand1 Is Double Then
                Number1 = CDbl(operand1)
            Else
                If Not Double.TryParse(CStr(operand1), Number1) Then
                    Number1 = Double.Parse(CStr(operand1), System.Globalization.CultureInfo.InvariantCulture)
                End If
            End If
            If TypeOf operand2 Is Double Then
                Number2 = CDbl(operand2)
            Else
                If Not Double.TryParse(CStr(operand2), Number2) Then
                    Number2 = Double.Parse(CStr(operand2), System.Globalization.CultureInfo.InvariantCulture)
                End If
            End If
        Catch ex As System.FormatException
            ' A non-numeric operand turns "+" into concatenation, so "abc" + 1 gives "abc1"; any
            ' other operator rethrows the parse failure to EvaluateInternal.
            If [operator] = "+" Or [operator] = "&" Then
                [operator] = "&"
            Else
                Throw
            End If
        End Try
        Select Case Left([operator], 1)
            Case "+"
                Outcome = Number1 + Number2
            Case "-"
                Outcome = Number1 - Number2
            Case "*"
                Outcome = Number1 * Number2
            Case "/"
                ' Double division gives Infinity or NaN for a zero divisor instead of throwing.
                Outcome = Number1 / Number2
            Case "&"
                Outcome = operand1 & operand2
        End Select
        OnTrace(operand1 & " " & [operator] & " " & operand2 & " = " & Outcome)
        Return Outcome
    End Function
    ''' <summary>
    ''' Compares two operands and returns 1 for true or 0 for false, so the result can feed further
    ''' operators. Numbers are compared first, and text only when either operand fails to parse.
    ''' </summary>
    Private Function Compare(ByVal operand1 As Object, ByVal [operator] As String, ByVal operand2 As Object) As Integer
        Dim Result As Boolean
        Try
            Dim Number1 As Double
            If TypeOf operand1 Is Double Then
                Number1 = CDbl(operand1)
            Else
                Number1 = Double.Parse(CStr(operand1))
            End If
            Dim Number2 As Double
            If TypeOf operand2 Is Double Then
                Number2 = CDbl(operand2)
            Else
                Number2 = Double.Parse(CStr(operand2))
            End If
            Select Case [operator]
                Case "="
                    ' Equality tolerates a difference up to 0.0000001, so 2 = 2.00000005 gives 1.
                    Result = RoughlyEqual(Number1, Number2, 0.0000001)
                Case "<>"
                    Result = Not RoughlyEqual(Number1, Number2, 0.0000001)
                Case "<"
                    Result = Number1 < Number2
                Case "<="
                    Result = Number1 <= Number2
                Case ">"
                    Result = Number1 > Number2
                Case ">="
                    Result = Number1 >= Number2
                Case Else
                    Throw New ArgumentException("Unexpected operator: " + [operator] + ".", "operator")
            End Select
        Catch ex As System.FormatException
            ' String fallback: trims both sides and compares them case-insensitively under Option
            ' Compare Text, so "Abc" = " abc" gives 1.
            operand1 = Trim(CStr(operand1))
            operand2 = Trim(CStr(operand2))
            Select Case [operator]
                Case "="
                    Result = operand1 = operand2
                Case "<>"
                    Result = operand1 <> operand2
                Case "<"
                    Result = operand1 < operand2
                Case "<="
                    Result = operand1 <= operand2
                Case ">"
                    Result = operand1 > operand2
                Case ">="
                    Result = operand1 >= operand2
                Case Else
                    Throw New ArgumentException("Unexpected operator: " + [operator] + ".", "operator")
            End Select
        End Try

        Return Convert.ToInt32(Result)
    End Function
    Private Function RoughlyEqual(ByVal value1 As Double, ByVal value2 As Double, Optional ByVal magnitude As Double = 0.0001) As Boolean
        Return Math.Abs(value1 - value2) <= magnitude
    End Function
    ''' <summary>
    ''' Reads one operand from the start of the text and, through the ByRef argument, leaves the
    ''' trimmed remainder for GetOperator. Indexing with Expr(j) is zero-based while Mid is
    ''' one-based, which explains the +1 and +2 offsets below.
    ''' </summary>
    Private Function GetOperand(ByRef expression As String) As Object
        Dim Expr As String = Trim(expression)
        Dim j As Integer
        Dim Level As Integer
        Dim Fname As String
        Dim Operand As Object = Nothing
        If String.IsNullOrEmpty(Expr) Then
            OnTrace("Expected operand missing.")
            Return Nothing
        End If
        Dim i As Integer = 0
        ' Expression -> (Expression)
        ' Expression -> $VariableName
        ' Expression -> #ConstantName
        ' Expression -> "String Constant"
        ' Expression -> 'String Constant'
        ' Expression -> 1234.56
        ' Expression -> [EvaluatedExpression]
        ' Expression -> @Function(Expressions)
        Select Case Expr(i)
            ' Scans to the matching close bracket; j ends one past it. For "(1+2)*3", j becomes 5,
            ' Mid(Expr, 2, 3) gives "1+2" to evaluate, and the remainder is "*3".
            Case "("c
                Level = 1
                j = i + 1
                While j < Len(Expr) AndAlso Level > 0
                    If CStr(Expr(j)) = "(" Then
                        Level += 1
                    ElseIf CStr(Expr(j)) = ")" Then
                        Level -= 1
                    End If
                    j += 1
                End While
                If Level <> 0 Then
                    OnTrace("Unmatched round brackets")
                    Return Nothing
                End If
                Operand = EvaluateInternal(Mid(Expr, i + 2, j - i - 2))
            ' Takes text up to the next quote of the same kind, with no escaping. For "'ab' & x",
            ' j becomes 4, the operand is "ab" and the remainder is "& x".
            Case "'"c, """"c
                j = i + 1
                While j < Len(Expr) AndAlso Expr(j) <> Expr(i)
                    j += 1
                End While
                j = j + 1
                Operand = Mid(Expr, i + 2, j - i - 2)
            ' A sign may appear only as the first character; after it, only digits, dots and
            ' commas are accepted. For "-12.5+3" the operand is "-12.5" and the remainder "+3",
            ' while "1-2" splits into 1, "-" and 2.
            Case "+"c, "-"c, "."c, "0"c To "9"c, ","c
                j = i + 1
                While j < Len(Expr) AndAlso InStr(".0123456789,", CStr(Expr(j))) > 0
                    j += 1
                End While
                Operand = Left(Expr, j - i)
            ' The bracket contents are resolved in stages: a "(…)" body or a "+"/"=" formula is
            ' evaluated first, the resulting text is looked up as a variable name with no context,
            ' and a looked-up value that is itself "(…)" or a "+"/"=" formula is evaluated again.
            Case "["c
                Level = 1
                j = i + 1
                While j < Len(Expr) AndAlso Level > 0
                    If CStr(Expr(j)) = "[" Then
                        Level += 1
                    ElseIf CStr(Expr(j)) = "]" Then
                        Level -= 1
                    End If
                    j += 1
                End While
                If Level <> 0 Then
                    OnTrace("Unmatched square brackets")
                    Return Nothing
                End If
                Operand = Mid(Expr, i + 2, j - i - 2)
                If Operand(0) = "(" Then
                    Operand = EvaluateInternal(Mid(CStr(Operand), 2, Len(Operand) - 2))
                End If
                If Operand(0) = "+" OrElse Operand(0) = "=" Then
                    Operand = EvaluateInternal(Mid(CStr(Operand), 2, Len(Operand) - 1))
                End If
                Operand = OnValueObtaining(CStr(Operand), Nothing)
                If Not String.IsNullOrEmpty(CStr(Operand)) Then
                    If Operand(0) = "(" Then
                        Operand = EvaluateInternal(Mid(CStr(Operand), 2, Len(Operand) - 2))
                    End If
                    If Not Operand(0) = "+" AndAlso Not Operand(0) = "=" Then
                        Exit Select
                    End If
                    Operand = EvaluateInternal(Mid(CStr(Operand), 2, Len(Operand) - 1))
                End If
            ' Reads the name up to "(" and the balanced argument list, so the remainder starts
            ' after the closing bracket.
            Case "@"c, "="c
                j = i + 1
                While j < Len(Expr) AndAlso CStr(Expr(j)) <> "("
                    j += 1
                End While
                Fname = Left(Expr, j - i)
                j = j + 1
                Level = 1
                While j < Len(Expr) AndAlso Level > 0
                    If CStr(Expr(j)) = "(" Then
                        Level += 1
                    ElseIf CStr(Expr(j)) = ")" Then
                        Level -= 1
                    End If
                    j += 1
                End While
                If Level <> 0 Then
                    OnTrace("Unmatched round brackets")
                    Return Nothing
                End If
            ' Any other start is a variable name: the first character is taken as it is, so
            ' "$Total*2" gives the name "$Total" with remainder "*2", and further characters must
            ' be letters, digits or underscores.
            Case Else
                j = i + 1
                While j < Len(Expr) AndAlso IsNameChar(Expr(j))
                    j += 1
                End While
                Operand = OnValueObtaining(Mid(Expr, i + 1, j - i), Context)
                If Not String.IsNullOrEmpty(CStr(Operand)) Then
                    ' A looked-up value in round brackets is evaluated as an expression and used
                    ' as the operand.
                    If Operand(0) = "(" Then
                        Operand = EvaluateInternal(Mid(CStr(Operand), 2, Len(Operand) - 2))
                        Exit Select
                    End If
                    ' A value starting with "+" or "=" is treated as a formula whose remainder
                    ' after that character is evaluated; any other value is used as it stands.
                    If Not Operand(0) = "+" AndAlso Not Operand(0) = "=" Then
                        Exit Select
                    End If
                    Operand = EvaluateInternal(Mid(CStr(Operand), 2, Len(Operand) - 1))
                End If
        End Select
        expression = Trim(Mid(Expr, j + 1))
        Dim Value As Double
        ' Numeric text becomes a Double here, so Compute and Compare take their direct numeric
        ' path.
        If Double.TryParse(CStr(Operand), Value) Then
            Operand = Value
        End If
        OnTrace("Operand: " & If(Operand IsNot Nothing, Operand, "Nothing") & " Rest: " & expression)
        Return Operand
    End Function
    ''' <summary>
    ''' Reads a single-character operator, or "&lt;" or "&gt;" followed by "&gt;" or "=", and writes
    ''' the rest of the text back through the ByRef argument. "=" here is a comparison, since this
    ''' runs only where an operator is expected.
    ''' </summary>
    Private Function GetOperator(ByRef expression As String) As Object
        Dim Expr As String = Trim(expression)
        If Len(Expr) < 1 Then
            OnTrace("Missing operator: " + Expr)
            Return Nothing
        End If
        Dim NumberOfOperatorCharacters As Integer = 0
        Dim [Operator] As Object
        Select Case Expr(0)
            Case "+"c, "-"c, "*"c, "/"c, "&"c, "="c
                [Operator] = Expr(0)
            Case "<"c, ">"c
                [Operator] = Expr(0)
                If Len(Expr) > 1 Then
                    Select Case Expr(1)
                        Case ">"c, "="c
                            [Operator] = [Operator] & Expr(1)
                            NumberOfOperatorCharacters += 1
                    End Select
                End If
            Case Else
                OnTrace("Invalid operator: " + Expr)
                Return Nothing
        End Select
        NumberOfOperatorCharacters += 1
        ' Mid is one-based, so skipping one or two characters starts at position 2 or 3.
        expression = Mid(Expr, NumberOfOperatorCharacters + 1)
        Return [Operator]
    End Function
    ''' <summary>
    ''' Folds operators strictly left to right, so "1+2*3" gives (1+2)*3 = 9: the operand 1 is read,
    ''' "+2" makes 3, then "*3" makes 9. Parentheses are the only grouping.
    ''' </summary>
    Private Function EvaluateInternal(ByVal expression As String) As Object
        Dim Remainder As String = expression
        OnTrace("Evaluating: " + Remainder)
        Try
            Dim LHS As Object = GetOperand(Remainder)
            If LHS Is Nothing Then
                Throw New ArgumentException("Missing operand (1) in: " + expression)
            End If

            While Len(Remainder) > 0
                Dim OperatorStr As String = CStr(GetOperator(Remainder))
                If String.IsNullOrEmpty(OperatorStr) Then
                    Throw New ArgumentException("Missing operator in: " + expression)
                End If
                Dim RHS As Object = GetOperand(Remainder)
                If RHS Is Nothing Then
                    Throw New ArgumentException("Missing operand (2) in: " + expression)
                End If
                ' The first character chooses the path: arithmetic and concatenation go to
                ' Compute, while "=", "<" and ">" forms go to Compare.
                Select Case Left(OperatorStr, 1)
                    Case "+", "-", "*", "/", "&"
                        LHS = Compute(LHS, OperatorStr, RHS)
                    Case Else
                        LHS = Compare(LHS, OperatorStr, RHS)
                End Select
            End While
            OnTrace("Result = " & LHS)
            Return LHS
        Catch ex As Exception
            OnTrace("Exception: " + ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Accepts only ASCII letters, digits and underscore, which ends a variable name at the first
    ''' space or operator.
    ''' </summary>
    Private Function IsNameChar(ByVal ch As Char) As Boolean
        Select Case ch
            Case "0"c To "9"c, "A"c To "Z"c, "a"c To "z"c, "_"c
                Return True
            Case Else
                Return False
        End Select
    End Function
    Private Function IsNumberChar(ByVal ch As Char) As Boolean
        Select Case ch
            Case "0"c To "9"c, "+"c, "-"c
                Return True
            Case ","c, "."c
                Return True
            Case Else
                Return False
        End Select
    End Function
End Class
