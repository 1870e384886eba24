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
        Try
            PathCompactPathEx(shorten, path, length, 0)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            ' Without shlwapi.dll (Mono): the root and the file name with "..." between.
            If path.Length < length Then Return path
            Return IO.Path.Combine(IO.Path.GetPathRoot(path) & "...", IO.Path.GetFileName(path))
        End Try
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
        path = FirstMatch(".", filename)
        ' "." is the process's current directory, which can differ from the application folder.
        If (System.IO.File.Exists(path)) Then
            ' GetFullPath turns the relative match into an absolute path.
            Return System.IO.Path.GetFullPath(path)
        Else
            ' Search <current directory>\Data
            path = FirstMatch(System.IO.Path.Combine(".", "Data"), filename)
            If (System.IO.File.Exists(path)) Then
                Return System.IO.Path.GetFullPath(path)
            Else

                ' Search application directory
                Dim appPath As String = IO.Path.GetDirectoryName( _
                                        Assembly.GetExecutingAssembly.Location)
                path = FirstMatch(appPath, filename)
                If (System.IO.File.Exists(path)) Then
                    Return System.IO.Path.GetFullPath(path)
                Else

                    ' Search <application directory>\Data
                    path = FirstMatch(System.IO.Path.Combine(appPath, "Data"), filename)
                    If (System.IO.File.Exists(path)) Then
                        Return System.IO.Path.GetFullPath(path)

                    Else

                        ' Search paths
                        Dim pathArray() As String = paths.Split(";"c)
                        ' An empty entry, as from ";;" or a trailing semicolon, combines to the
                        ' bare filename and so searches the current directory again.
                        For Each singlePath As String In pathArray
                            ' Trim allows spaces around the semicolons.
                            path = FirstMatch(singlePath.Trim, filename)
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

    ''' <summary>
    ''' folder combined with filename. A folder starting with ~ is under the application folder,
    ''' one ending in \* takes in every folder below it, and * or ? in filename match the first
    ''' file in name order; where none matches, the plain combination is returned.
    ''' </summary>
    Private Shared Function FirstMatch(ByVal folder As String, ByVal filename As String) As String
        If folder.StartsWith("~") Then folder = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c, "/"c) & folder.Substring(1)
        Dim subFolders As Boolean = folder.EndsWith("*")
        If subFolders Then folder = folder.TrimEnd("*"c).TrimEnd("\"c, "/"c)
        If (subFolders OrElse filename.IndexOfAny("*?".ToCharArray) >= 0) AndAlso IO.Directory.Exists(folder) Then
            Dim found() As String = IO.Directory.GetFiles(folder, filename, If(subFolders, IO.SearchOption.AllDirectories, IO.SearchOption.TopDirectoryOnly))
            Array.Sort(found)
            If found.Length > 0 Then Return found(0)
        End If
        Return System.IO.Path.Combine(folder, filename)
    End Function

End Class
