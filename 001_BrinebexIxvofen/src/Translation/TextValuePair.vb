Imports System.Diagnostics

Namespace Translation
    ''' <summary>
    ''' Creates pairs for use as items in a dropdown list, or similar control.
    ''' </summary>
    ''' <remarks></remarks>
    <DebuggerDisplay("{ToString}")> _
    Public Class TextValuePair
        Implements IFormattable

        Private _Text As String
        Private _Value As String

        Public ReadOnly Property Text As String
            Get
                Return _Text
            End Get
        End Property

        Public ReadOnly Property Value As String
            Get
                Return _Value
            End Get
        End Property

        Public Sub New(ByVal text As String)
            ' The part before the first "=" is the Value and the part after it is the Text. "A=B"
            ' gives Value "A" and Text "B"; "A" gives both as "A"; "A=B=C" gives Text "B" and
            ' drops "C".
            Dim a() As String = text.Split("=")
            _Value = a(0)
            If a.Length > 1 Then
                _Text = a(1)
            Else
                _Text = _Value
            End If
        End Sub

        Public Sub New(ByVal text As String, ByVal value As String)
            _Text = text
            _Value = value
        End Sub

        Public Overrides Function ToString() As String
            Return ToString("T", Nothing)
        End Function

        Public Overloads Function ToString(ByVal format As String, ByVal fp As IFormatProvider) As String Implements System.IFormattable.ToString
            ' Nothing or "G" gives the type name with Value=Text; "" or "T" gives Text; "V" gives
            ' Value. Nothing is caught by this first test before the empty-string test is reached.
            ' ToString() passes "T", so lists show Text.
            If format Is Nothing OrElse format.ToUpper = "G" Then
                Return String.Format(fp, "{0}: {1}={2}", Me.GetType.FullName, Value, Text)
            End If
            If format = "" OrElse format.ToUpper = "T" Then
                Return Text
            End If
            If format.ToUpper = "V" Then
                Return Value
            End If
            Return MyBase.ToString()
        End Function

        ''' <summary>
        ''' Creates a TextValuePair object from a string which 
        ''' optionally can contain both a text and value, separated 
        ''' by an equal sign, such as Text=Value.
        ''' </summary>
        ''' <param name="value">String to be parsed. Either a single value or a value and a text, separated by an equal sign.</param>
        ''' <returns>A new TextValuePair.</returns>
        ''' <remarks></remarks>
        Public Shared Function Parse(ByVal value As String) As TextValuePair
            Return New TextValuePair(value)
        End Function

        Public Shared Function ParseList(ByVal value As String) As IList(Of TextValuePair)
            Return ParseList(value, "|"c)
        End Function

        Public Shared Function ParseList(ByVal value As String, ByVal separator As Char) As IList(Of TextValuePair)
            ' An empty string yields one pair with empty Text and Value.
            Dim a() As String = value.Split(separator)
            Dim result As New List(Of TextValuePair)
            Dim s As String
            For Each s In a : result.Add(Parse(s)) : Next
            Return result
        End Function

        Public Shared Function ParseList(ByVal value As String, ByVal useFirstCharAsSeparator As Boolean) As IList(Of TextValuePair)
            ' The first character is the separator and is removed, so "|a=b|c" gives the pairs
            ' "a=b" and "c". An empty string falls back to the "|" separator.
            If value.Length = 0 Then Return ParseList(value)
            Return ParseList(value.Remove(0, 1), value.Chars(0))
        End Function


    End Class


End Namespace
