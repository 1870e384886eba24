Option Compare Text

Imports System.Diagnostics.CodeAnalysis

Imports Brinebex.Ixvofen.Translation

Namespace Brinebex.Ixvofen

  ''' <summary>
  ''' Static helpers that read the program's command line, telling switches that start with / or -
  ''' apart from plain arguments. They also build the window title from document name, note,
  ''' application name and brand, with translated defaults for missing parts.
  ''' </summary>
  <SuppressMessage("Microsoft.Design", "CA1020", Justification:=".")>
  Public Class AppUtil

    Public Shared Function HasCommandLineSwitch(ByVal switchName As String) As Boolean
      For Each param As String In Global.My.Application.CommandLineArgs
        If param.StartsWith("/") OrElse param.StartsWith("-") Then
          ' Drops the leading / or - and takes the part before the first colon as the name. Under
          ' Option Compare Text the match ignores case, so /Lang:de matches lang.
          Dim pieces() As String = param.Remove(0, 1).Split(":"c)
          If (pieces.Length > 0) AndAlso (pieces(0) = switchName) Then
            Return True
          End If
        End If
      Next
      Return False
    End Function

    Public Shared Function GetCommandLineSwitch(ByVal switchName As String) As String
      For Each param As String In Global.My.Application.CommandLineArgs
        If param.StartsWith("/") OrElse param.StartsWith("-") Then
          ' Splitting into at most two pieces keeps any later colons in the value, so
          ' -file:C:\a.txt returns C:\a.txt. A switch without a colon never matches here.
          Dim pieces() As String = param.Remove(0, 1).Split(New Char() {":"c}, 2)
          If (pieces.Length > 1) AndAlso (pieces(0) = switchName) Then
            Return pieces(1)
          End If
        End If
      Next
      Return ""
    End Function

    Public Shared Function GetCommandLineArgument(ByVal index As Integer) As String
      ' The index is zero-based and counts only non-switch arguments: for a.prj /x b.prj, index 1
      ' gives b.prj. An index out of range gives an empty string.
      Dim counter As Integer = -1
      For Each param As String In Global.My.Application.CommandLineArgs
        ' An absolute path starts with "/" too on Linux: an existing file is an argument, not a switch.
        If (param.StartsWith("/") AndAlso Not IO.File.Exists(param)) OrElse param.StartsWith("-") Then
          Continue For
        Else
          counter += 1
          If counter = index Then
            Return param
          End If
        End If
      Next
      Return String.Empty
    End Function

    Public Shared Function FormatWindowTitle(docName As String, note As String, appName As String, brand As String) As String
      Dim titleBuilder As New Text.StringBuilder()

      If String.IsNullOrEmpty(docName) Then
        docName = Translator.Default.Translate("New Project")
      End If
      titleBuilder.Append(docName)

      If String.IsNullOrEmpty(note) = False Then
        titleBuilder.AppendFormat(" [{0}]", note)
      End If

      If String.IsNullOrEmpty(appName) Then
        appName = Translator.Default.Translate("Brand Product Selector")
      End If
      If String.IsNullOrEmpty(brand) Then
        brand = "BRINEBEX Ixvofen"
      End If
      ' appName is used as a format string with brand as {0}: docName Plan, note read-only,
      ' appName "{0} Tool" and brand X give Plan [read-only] - X Tool.
      titleBuilder.AppendFormat(" - {0}", String.Format(appName, brand))

      Return titleBuilder.ToString()
    End Function

  End Class

End Namespace
