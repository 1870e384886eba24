Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Reflection

Public Class PathUtil

#Region "Compact a path"

    'Declare the API function...
    Private Declare Auto Function PathCompactPathEx Lib "shlwapi.dll" _
    (ByVal pszOut As StringBuilder, _
    ByVal szPath As String, _
    ByVal cchMax As Integer, _
    ByVal dwFlags As Integer) As Boolean


    'Call the function to get the compressed
    '(Windows 95 style) path. The return value
    'will be a maximum of 'length' characters long, but probably shorter.
    <DebuggerStepThrough()> _
    Public Shared Function CompactPath(ByVal path As String, ByVal length As Integer) As String
        ' The buffer holds length + 1 characters because cchMax counts the terminating null, so
        ' the compacted text always fits.
        Dim shorten As New StringBuilder(length + 1)
        ' The Boolean result is not checked; if nothing is written, an empty string is returned.
        PathCompactPathEx(shorten, path, length, 0)
        Return shorten.ToString

    End Function

#End Region

    ''' <summary>
    ''' Default call of LocateFile() with default paths from original code.
    ''' </summary>
    ''' <param name="filename">Name of file to locate</param>
    ''' <returns>File path</returns>
    Public Shared Function LocateFile(ByVal filename As String) As String

        Dim paths As String = "C:\Systems\Development\SelProgNet\Installation\Master;" & _
                              "C:\Systems\Development\SelProgNet\Installation\Master\Data;" & _
                              "C:\Systems\Development\SelProgDll"

        Return LocateFile(filename, paths)
    End Function


    ''' <summary>
    ''' Search for file in semicolon-delimited path
    ''' </summary>
    ''' <param name="filename">Name of file to locate</param>
    ''' <param name="paths">Search paths (delimited by semicolon(;)</param>
    ''' <returns>File path</returns>
    Public Shared Function LocateFile(ByVal filename As String, ByVal paths As String) As String

        ' Locations are tried in a fixed order and the first existing file wins; if none matches,
        ' String.Empty is returned.
        Dim path As String

        ' Search current directory
        path = System.IO.Path.Combine(".", filename)
        ' "." is the process's current directory, which can differ from the application folder.
        If (System.IO.File.Exists(path)) Then
            ' GetFullPath turns the relative match into an absolute path.
            Return System.IO.Path.GetFullPath(path)
        Else
            ' Search <current directory>\Data
            path = System.IO.Path.Combine(System.IO.Path.Combine(".", "Data"), filename)
            If (System.IO.File.Exists(path)) Then
                Return System.IO.Path.GetFullPath(path)
            Else

                ' Search application directory
                Dim appPath As String = IO.Path.GetDirectoryName( _
                                        Assembly.GetExecutingAssembly.Location)
                path = System.IO.Path.Combine(appPath, filename)
                If (System.IO.File.Exists(path)) Then
                    Return System.IO.Path.GetFullPath(path)
                Else

                    ' Search <application directory>\Data
                    path = System.IO.Path.Combine( _
                            System.IO.Path.Combine(appPath, "Data"), filename)
                    If (System.IO.File.Exists(path)) Then
                        Return System.IO.Path.GetFullPath(path)

                    Else

                        ' Search paths
                        Dim pathArray() As String = paths.Split(";"c)
                        ' An empty entry, as from ";;" or a trailing semicolon, combines to the
                        ' bare filename and so searches the current directory again.
                        For Each singlePath As String In pathArray
                            ' Trim allows spaces around the semicolons.
                            path = System.IO.Path.Combine(singlePath.Trim, filename)
                            If System.IO.File.Exists(path) Then
                                Return System.IO.Path.GetFullPath(path)
                            End If
                        Next
                    End If
                End If
            End If
        End If

        ' No Luck
        Return String.Empty
    End Function

End Class
